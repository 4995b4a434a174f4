' Models a featured employee entry (an id, an image path and two text lines) and a collection of
' these entries keyed by id. Entries come from constructor arguments or an IDictionary, and the
' collection is filled through Add or AddRange. Items caches the four values, and each setter
' clears that cache. CreateReader pairs the collection with the PropertyInformation set.
Imports System.Xml.Serialization
Imports System.Collections.ObjectModel
Imports RENVATEC.Utilities

Namespace Reporting
    <Serializable()> _
    Public Class StarEmployee
        Inherits MxBusinessObject

#Region " Constructors "

        Public Sub New()
        End Sub

        Public Sub New(ByVal id As String, ByVal imagePath As String, ByVal topText As String, ByVal bottomText As String)
            _id = id
            _imagePath = imagePath
            _topText = topText
            _bottomText = bottomText
        End Sub

        Public Sub New(ByVal dictionary As IDictionary)
            ' Every key gets String.Empty as its default. An entry built from a dictionary without
            ' Id therefore has the same key as Empty, and a second such entry cannot be added with
            ' Add.
            _id = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Id", String.Empty)
            _imagePath = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ImagePath", String.Empty)
            _topText = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "TopText", String.Empty)
            _bottomText = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "BottomText", String.Empty)
        End Sub

#End Region

#Region " Overrides "

        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' Built on the first read after construction or after a setter, then returned
                ' unchanged; its keys match the names the dictionary constructor reads.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("Id", _id)
                    _items.Add("ImagePath", _imagePath)
                    _items.Add("TopText", _topText)
                    _items.Add("BottomText", _bottomText)
                End If
                Return _items
            End Get
        End Property

#End Region

#Region " Properties "

        Public Shared ReadOnly Property Empty() As StarEmployee
            Get
                ' Shared instance, created once on first access; changes made through its setters
                ' are seen by every later caller.
                If _empty Is Nothing Then
                    Dim emptyInstance As New StarEmployee()
                    With emptyInstance
                        .Id = String.Empty
                        .ImagePath = String.Empty
                        .TopText = String.Empty
                        .BottomText = String.Empty
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' Four property names resolved by reflection. A rename must be mirrored here, since
        ''' GetProperty returns Nothing for an unknown name; Key is not included.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim info As PropertyInfoCollection = New PropertyInfoCollection
            Dim type As System.Type = GetType(StarEmployee)

            info.Add(type.GetProperty("Id"))
            info.Add(type.GetProperty("ImagePath"))
            info.Add(type.GetProperty("TopText"))
            info.Add(type.GetProperty("BottomText"))

            Return info
        End Function

        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return StarEmployee.PropertyInformation()
        End Function

#End Region

#Region " Properties "

        Public Overridable Property Id() As String
            Get
                Return _id
            End Get
            Set(ByVal Value As String)
                _id = Value
                ' Each setter clears _items so Items is rebuilt with the new value on its next
                ' read.
                _items = Nothing
            End Set
        End Property

        'image path
        Public Overridable Property ImagePath() As String
            Get
                Return _imagePath
            End Get
            Set(ByVal Value As String)
                _imagePath = Value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property TopText() As String
            Get
                Return _topText
            End Get
            Set(ByVal Value As String)
                _topText = Value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property BottomText() As String
            Get
                Return _bottomText
            End Get
            Set(ByVal Value As String)
                _bottomText = Value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' The collection indexes on this value. Setting Id after the entry has been added leaves
        ''' it indexed under the old id.
        ''' </summary>
        Public ReadOnly Property Key() As String
            Get
                Return Id
            End Get
        End Property

#End Region

#Region " Private Variables "

        Private _id As String
        Private _imagePath As String 'image path
        Private _topText As String
        Private _bottomText As String
        Private Shared _empty As StarEmployee
        Private _items As Dictionary(Of String, Object)

#End Region

    End Class

    <Serializable()> _
    Public Class StarEmployeeCollection
        Inherits KeyedCollection(Of String, StarEmployee)

#Region " Constructors "

        Public Sub New()
        End Sub

#End Region

#Region " Overrides "

        Protected Overrides Function GetKeyForItem(ByVal item As StarEmployee) As String
            ' Ids are compared with the default string comparer, so case matters: "a" and "A" are
            ' separate keys.
            Return item.Key
        End Function

#End Region

        Public Function CreateReader() As MxBusinessObjectDataReader(Of StarEmployee)
            Return New MxBusinessObjectDataReader(Of StarEmployee)(Me, StarEmployee.ReaderPropertyInformation)
        End Function

        ''' <summary>
        ''' Skips ids already present, so the first entry for an id wins. Example: holding "x",
        ''' adding x, y, y adds one y.
        ''' </summary>
        Public Overloads Sub AddRange(ByVal rangeToAdd As IList(Of StarEmployee))
            For Each item As StarEmployee In rangeToAdd
                If Not Me.Contains(item.Key) Then
                    Me.Add(item)
                End If
            Next
        End Sub

        ''' <summary>
        ''' The result goes to value; a missing id yields defaultValue, which is Nothing unless one
        ''' is passed.
        ''' </summary>
        Public Overloads Sub TryGetValue(ByVal key As String, ByRef value As StarEmployee, Optional ByVal defaultValue As StarEmployee = Nothing)
            If Me.Contains(key) Then
                value = Me.Item(key)
            Else
                value = defaultValue
            End If
        End Sub

    End Class
End Namespace
