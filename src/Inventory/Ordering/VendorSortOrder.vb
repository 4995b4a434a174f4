' An entity that pairs a vendor id with that vendor's list of sort rules. VendorId doubles as its
' key in VendorSortOrderCollection. It can be built directly, from a data reader's current row, or
' from a dictionary. It reports its two values through a cached Items dictionary, which each
' setter clears whenever the value really changes.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Reflection
Imports RENVATEC.Utilities
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain

Namespace Inventory.Ordering

    <Serializable()> _
    Public Class VendorSortOrder
        Inherits EntityBase

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal vendorId As String, ByVal sortRule As SortOrderList)
            MyBase.New()
            _vendorId = vendorId
            _sortRule = sortRule
        End Sub


        Public Sub New(ByVal reader As IDataReader)
            ' This overload always closes the reader after taking the two values.
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Reads only the current row and never calls Read. VendorSortOrderCollection advances the
        ''' reader and passes False here.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            MyBase.New()

            ' A missing VendorId becomes Nothing on the reader path, while the dictionary path
            ' below gives an empty string instead.
            _vendorId = MxDataUtility.TryGetValueFromReader(Of String)(reader, "VendorId", Nothing)
            ' A missing SortRule becomes an empty list, never Nothing.
            _sortRule = MxDataUtility.TryGetValueFromReader(Of SortOrderList)(reader, "SortRule", New SortOrderList)

            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        Public Sub New(ByVal dictionary As IDictionary)
            MyBase.New()

            _vendorId = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "VendorId", String.Empty)
            _sortRule = MxDataUtility.TryGetValueFromDictionary(Of SortOrderList)(dictionary, "SortRule", New SortOrderList)
        End Sub
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Built once from the fields and cached until a setter clears it.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("VendorId", _vendorId)
                    _items.Add("SortRule", _sortRule)

                End If
                Return _items
            End Get
        End Property
        Private _items As Dictionary(Of String, Object)

        ''' <summary>
        ''' A shared instance with an empty vendor id and no rules, created on first use and
        ''' returned to every caller.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As VendorSortOrder
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New VendorSortOrder()
                    With emptyInstance
                        .VendorId = String.Empty
                        .SortRule = New SortOrderList
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property
        Private Shared _empty As VendorSortOrder

        Public Overridable Property VendorId() As String
            Get
                Return _vendorId
            End Get
            Set(ByVal value As String)
                ' Changes are detected with String.Equals, which is ordinal and case-sensitive, so
                ' "abc" replacing "ABC" counts as a change and raises the notification.
                If _vendorId Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso _vendorId IsNot Nothing AndAlso Not _vendorId.Equals(value) OrElse value Is Nothing AndAlso _vendorId IsNot Nothing) Then
                    _vendorId = value
                    _items = Nothing
                    Me.OnPropertyChanged("VendorId")
                End If
            End Set
        End Property
        Private _vendorId As String

        Public Overridable Property SortRule() As SortOrderList
            Get
                Return _sortRule
            End Get
            Set(ByVal value As SortOrderList)
                ' List equality here is reference equality, so assigning a different list with the
                ' same rules still clears the cache and raises the notification.
                If _sortRule Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso _sortRule IsNot Nothing AndAlso Not _sortRule.Equals(value) OrElse value Is Nothing AndAlso _sortRule IsNot Nothing) Then
                    _sortRule = value
                    _items = Nothing
                    Me.OnPropertyChanged("SortRule")
                End If
            End Set
        End Property
        ''' <summary>
        ''' The initializer runs before each constructor body, so the default constructor starts
        ''' with an empty list. The other constructors overwrite it.
        ''' </summary>
        Private _sortRule As SortOrderList = New SortOrderList

        Public Shared Shadows Function PropertyInformation() As PropertyInfoCollection
            Dim _result As PropertyInfoCollection = New PropertyInfoCollection()
            Dim _type As Type = GetType(VendorSortOrder)
            _result.Add(_type.GetProperty("VendorId"))
            _result.Add(_type.GetProperty("SortRule"))


            Return _result

        End Function

        Public Shared Shadows Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()

        End Function

        ''' <summary>
        ''' VendorSortOrderCollection uses this as the lookup key. Changing VendorId while the entry
        ''' is stored does not update the collection's key lookup.
        ''' </summary>
        Public ReadOnly Property Key() As String
            Get
                Return Me.VendorId
            End Get
        End Property
    End Class

End Namespace
