' Pairs an item ID with its item code as an MxBusinessObject, built positionally, from the current
' row of a data reader, or from a dictionary, with ItemID and ItemCode as keys in every path.
' Items lazily caches both values in a dictionary that either setter discards. Empty hands out one
' shared instance holding Long.MinValue and an empty code.
Imports System
Imports System.Collections.Generic
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common.DataAccess
Imports Brinofen.Common.Collections
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Security


Imports Microsoft.VisualBasic

<Serializable()>
Public Class ItemBomDDL
    Inherits MxBusinessObject


#Region " Class Member Declarations "
    Private _itemID As Long
    Private _itemCode As String


    Private Shared _empty As ItemBomDDL
    Private _items As Dictionary(Of String, Object)
#End Region

#Region " Public Properties "
   Public Property ItemID() As Long
      Get
         Return _itemID
      End Get
      Set
         _itemID = value
         _items = Nothing
      End Set
   End Property

   Public Property ItemCode() As String
      Get
         Return _itemCode
      End Get
      Set
         _itemCode = value
         _items = Nothing
      End Set
   End Property

#End Region

#Region " Class Constructors "
    Public Sub New()
        MyBase.new()
    End Sub

    Public Sub New( _
             ByVal itemID As Long, _
             ByVal itemCode As String)
        MyBase.New()
        _itemID = itemID
        _itemCode = itemCode
    End Sub

    ''' <summary>
    ''' Reads only the reader's current row and never calls Read; ItemBomDDLList passes False for
    ''' closeAfterRead so the reader survives its loop.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = true)
        MyBase.New()

        _itemID = MxDataUtility.TryGetValueFromReader(reader, "ItemID", Long.MinValue)
        ' ItemCode gets Nothing as the third argument here, but String.Empty in the dictionary
        ' constructor and in Empty, so both can appear for a blank code.
        _itemCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)

        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.new()

        _itemID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemID", Long.MinValue)
        _itemCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
    End Sub
#End Region

#Region " Overridden Properties "
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' A rebuild happens only after a setter has cleared _items; otherwise every caller
            ' gets the same dictionary object.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ItemID", _itemID)
                _items.Add("ItemCode", _itemCode)
            End If
            return _items
        End Get
    End Property
#End Region

#Region " Overridden Shared Properties "
    Public Shared ReadOnly Property Empty() As ItemBomDDL
        Get
            ' Built once and then shared, so changes made through its setters are seen by every
            ' caller of Empty.
            If _empty Is Nothing Then
                Dim emptyInstance As New ItemBomDDL
                With emptyInstance
                    .ItemID = Long.MinValue
                    .ItemCode = String.Empty
                End With
                _empty = emptyInstance
            End If
            return _empty
        End Get
    End Property
#End Region

End Class
