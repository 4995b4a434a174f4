' Holds one named style setting as four strings: the property name, its current value, its default
' and a description. It can be filled from explicit values, the current row of an IDataReader or
' an IDictionary. Items exposes the four fields as a lazily built, cached dictionary that every
' setter clears, and Empty returns one shared instance whose fields are all empty strings.
Imports System.ComponentModel
Imports RENVATEC.Utilities
Imports System.Xml.Serialization

' ************************************************************************************************
'	Class         : MenuStyle
'	Base          : Inherits MxBusinessObject
' ************************************************************************************************
''' <summary> The Brinofen MenuStyle object class. </summary>
''' <remarks> MxBusinessObject base may be replaced with Serializable or ComponentModel base class 
''' as needed. </remarks>
<Serializable()>
Public Class MenuStyle : Inherits MxBusinessObject

    ''' <summary>
    ''' Members are numbered explicitly from 0 to 4, so a stored number keeps its meaning even if
    ''' the members are reordered.
    ''' </summary>
    Public Enum Category
        [Group] = 0
        Page = 1
        Section = 2
        Dashboard = 3
        Mobile = 4
	End Enum

#Region " "

    ''' <summary>
    ''' The reader constructor passes Nothing as the fallback, while the dictionary constructor and
    ''' Empty use String.Empty, so String.IsNullOrEmpty is the test that covers both kinds of unset
    ''' value.
    ''' </summary>
    Private _propertyName As String
    Private _propertyValue As String
    Private _propertyDefaultValue As String
    Private _description As String

    ''' <summary>
    ''' Cached snapshot for Items; each setter sets it back to Nothing so the next read rebuilds it.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region "Constructors"

    ''' <summary> MenuStyle object default constructor. </summary>
    Public Sub New()
    End Sub

    ''' <summary> MenuStyle object initialization constructor. </summary>
    Public Sub New(ByVal propertyName As String, ByVal propertyValue As String, _
                        ByVal propertyDefaultValue As String, ByVal description As String)

        Me._propertyName = propertyName
        Me._propertyValue = propertyValue
        Me._propertyDefaultValue = propertyDefaultValue
        Me._description = description

    End Sub

    ''' <summary> MenuStyle object initialization constructor. </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

        ' Unlike the dictionary calls below, the type argument is written out here, since the
        ' fallback Nothing gives it no type to infer from.
        Me._propertyName = _
            MxDataUtility.TryGetValueFromReader(Of String)(reader, "PropertyName", Nothing)
        Me._propertyValue = _
            MxDataUtility.TryGetValueFromReader(Of String)(reader, "PropertyValue", Nothing)
        Me._propertyDefaultValue = _
            MxDataUtility.TryGetValueFromReader(Of String)(reader, "PropertyDefaultValue", Nothing)
        Me._description = _
            MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)

        ' With the default True the reader is closed after this single row; pass False to keep
        ' reading further rows.
        If closeAfterRead Then reader.Close()

    End Sub

    ''' <summary> MenuStyle object initialization constructor. </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        ' The keys are the same names Items writes, so another instance's Items dictionary can be
        ' passed in to copy its values.
        Me._propertyName = _
            MxDataUtility.TryGetValueFromDictionary(dictionary, "PropertyName", String.Empty)
        Me._propertyValue = _
            MxDataUtility.TryGetValueFromDictionary(dictionary, "PropertyValue", String.Empty)
        Me._propertyDefaultValue = _
            MxDataUtility.TryGetValueFromDictionary(dictionary, "PropertyDefaultValue", String.Empty)
        Me._description = _
            MxDataUtility.TryGetValueFromDictionary(dictionary, "Description", String.Empty)

    End Sub

#End Region

#Region " MenuStyle Object Methods "

    ''' <summary> An indexed dictionary of MenuStyle properties and values. </summary>
    ''' <seealso cref="MxBusinessObject.Items" />
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get


            ' The strings are placed in the snapshot when it is built; a later setter replaces the
            ' snapshot rather than updating it.
            If _items Is Nothing Then

                _items = New Dictionary(Of String, Object)
                _items.Add("PropertyName", Me._propertyName)
                _items.Add("PropertyValue", Me._propertyValue)
                _items.Add("PropertyDefaultValue", Me._propertyDefaultValue)
                _items.Add("Description", Me._description)

            End If

            Return _items
        End Get

    End Property

#End Region

#Region " Public Properties "

    Public Property PropertyName() As String
        Get
            Return _propertyName
        End Get
        Set(ByVal value As String)
            _propertyName = value
            ' Clearing the cache keeps Items in step with the new value; the other setters do the
            ' same.
            _items = Nothing
        End Set
    End Property

    Public Property PropertyValue() As String
        Get
            Return _propertyValue
        End Get
        Set(ByVal value As String)
            _propertyValue = value
            _items = Nothing
        End Set
    End Property

    Public Property PropertyDefaultValue() As String
        Get
            Return _propertyDefaultValue
        End Get
        Set(ByVal value As String)
            _propertyDefaultValue = value
            _items = Nothing
        End Set
    End Property

    Public Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region " Shared Properties "

    Private Shared _empty As MenuStyle

    ''' <summary>
    ''' Created on first access and then shared, so every caller gets the same object and a change
    ''' made to it is seen by all.
    ''' </summary>
    Public Shared ReadOnly Property [Empty]() As MenuStyle
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New MenuStyle
                With emptyInstance
                    .PropertyName = String.Empty
                    .PropertyValue = String.Empty
                    .PropertyDefaultValue = String.Empty
                    .Description = String.Empty
                End With
                _empty = emptyInstance
            End If

            Return _empty

        End Get
    End Property

#End Region

#Region " Shared Methods "


#End Region

End Class
