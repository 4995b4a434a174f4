Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

''' <summary>
''' An external (non-staff) user, held in the "ExternalUser" profile property; ContactID 0 means none.
''' </summary>
<Serializable()> _
Public Class Contact
    Inherits EntityBase

    ''' <summary>
    ''' The reader constructor writes this field directly, so loading raises no OnPropertyChanged.
    ''' Only later assignments through ContactID notify listeners.
    ''' </summary>
    Private _contactID As Long
    Private _items As Dictionary(Of String, Object)

    Public Overridable Property ContactID() As Long
        Get
            Return _contactID
        End Get
        Set(ByVal value As Long)
            ' Long.Equals compares values, so assigning the ID already held raises nothing and
            ' leaves the Items cache in place.
            If Not _contactID.Equals(value) Then
                _contactID = value
                _items = Nothing
                OnPropertyChanged("ContactID")
            End If
        End Set
    End Property

    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Long.MinValue is the default handed to TryGetValueFromReader, which is distinct from the
        ' 0 that the class summary uses for no contact.
        _contactID = DataHelper.TryGetValueFromReader(Of Long)(reader, "ContactID", Long.MinValue)
        If closeAfterRead Then reader.Close()
    End Sub

    Public Sub New(ByVal source As Contact)
        ' This goes through the setter. Copying ID 0 onto a new instance raises nothing, because
        ' the field already holds 0, while copying 42 stores it and raises ContactID.
        ContactID = source.ContactID
    End Sub

    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ContactID", _contactID)
            End If
            Return _items
        End Get
    End Property

    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim properties As New PropertyInfoCollection
        ' GetProperty finds ContactID by this name string, so renaming the property means editing
        ' the string as well.
        properties.Add(GetType(Contact).GetProperty("ContactID"))
        Return properties
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class
