' Represents a contact type, an integer ID paired with a description, as an EntityBase entity
' built from values, a data reader row or a dictionary. Setters act only on a real change,
' clearing the cached Items dictionary and raising OnPropertyChanged, and Items rebuilds from the
' fields on demand. Integer.MinValue is the ID fallback in the reader and dictionary constructors
' and the ID held by Empty, so it differs from a real ID of 0.
Imports System.Reflection
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports System.Data
Imports System.Xml.Serialization

<Serializable()> _
Public Class ContactType
    Inherits EntityBase

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private Shared _empty As ContactType
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' One FieldInformation for each of the two properties, with its type. FieldInfo hands out this
    ''' shared array itself, so an element replaced by one caller is seen by all.
    ''' </summary>
    Private Shared _fieldInfo() As FieldInformation = {New FieldInformation("ContactTypeID", "ContactTypeID", GetType(Integer)), New FieldInformation("Description", "Description", GetType(String))}
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _contactTypeID As Integer
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _description As String

    Public Overridable Property ContactTypeID() As Integer
        Get
            Return _contactTypeID
        End Get
        Set(ByVal Value As Integer)
            ' For an Integer the CObj checks never see Nothing, so only the Equals clause decides;
            ' setting 7 over 7 raises no event.
            If CObj(_contactTypeID) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
                 (Not CObj(Value) Is Nothing AndAlso Not _contactTypeID.Equals(Value)) OrElse _
                 (CObj(Value) Is Nothing AndAlso Not CObj(_contactTypeID) Is Nothing) Then
                _contactTypeID = Value
                _items = Nothing
                Me.OnPropertyChanged("ContactTypeID")
            End If
        End Set
    End Property

    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal Value As String)
            If _description Is Nothing AndAlso Value IsNot Nothing OrElse _
                 (Not Value Is Nothing AndAlso Not _description.Equals(Value)) OrElse _
                 (Value Is Nothing AndAlso Not _description Is Nothing) Then
                _description = Value
                _items = Nothing
                Me.OnPropertyChanged("Description")
            End If
        End Set
    End Property

    ''' Default constructor.
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' All parameters constructor.
    ''' </summary>
    Public Sub New(ByVal contactTypeID As Integer, _
                   ByVal description As String)

        MyBase.New()
        Me._contactTypeID = contactTypeID
        Me._description = description

    End Sub

    ''' <summary>
    ''' Datareader constructor.
    ''' </summary>
    ''' <remarks>Calling this constructor is identical to calling "ContactType(reader, true)".</remarks>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Datareader constructor.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        MyBase.New()
        ' Reads the current row only. The ID fallback is Integer.MinValue rather than 0, and the
        ' description fallback is Nothing.
        Me._contactTypeID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ContactTypeID", Integer.MinValue)
        Me._description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)

        ' With closeAfterRead True, the reader is closed after this single row.
        If closeAfterRead Then reader.Close()

    End Sub

    ''' <summary>
    ''' Dictionary based constructor.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        MyBase.New()
        Me._contactTypeID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ContactTypeID", Integer.MinValue)
        ' Description falls back to String.Empty here, not to Nothing as in the reader
        ' constructor.
        Me._description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)

    End Sub

    ''' <summary>
    ''' Objects as dictionary.
    ''' </summary>
    <XmlIgnoreAttribute()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ContactTypeID", Me._contactTypeID)
                _items.Add("Description", Me._description)

            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Returns an empty version of ContactType.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ContactType
        Get
            ' Lazily built and then shared by every caller. Both assignments differ from the field
            ' defaults (0 and Nothing), so each raises OnPropertyChanged on the new instance.
            If _empty Is Nothing Then
                Dim emptyInstance As New ContactType
                With emptyInstance
                    .ContactTypeID = Integer.MinValue
                    .Description = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    Public Shared ReadOnly Property FieldInfo() As FieldInformation()
        Get
            ' Returns the shared array itself, not a copy.
            Return _fieldInfo
        End Get
    End Property

    ''' <summary>
    ''' Overrides for Property display names.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim piColl As New PropertyInfoCollection
        Dim type As Type = GetType(ContactType)

        ' GetProperty returns Nothing for a name with no matching public property, so these
        ' strings must track the property names.
        piColl.Add(type.GetProperty("ContactTypeID"))
        piColl.Add(type.GetProperty("Description"))
        Return piColl

    End Function

    ''' <summary>
    ''' Overrides for Property display names in datareader.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class
