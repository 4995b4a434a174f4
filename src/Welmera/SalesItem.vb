' Holds one sales item with a nullable ID and PLU and four text fields, built from explicit
' arguments, a DataRow, an IDataReader or an IDictionary. Setters assign without comparing and
' clear the cached Items dictionary, so it is rebuilt from the fields on its next read; they raise
' no change notification. The companion list fills itself from a reader or table and exposes its
' items as a base-class list or as a data reader shaped by ReaderPropertyInformation. A lazily
' created shared Empty instance holds Nothing for the nullable fields and String.Empty for the
' strings.
Imports System
Imports System.ComponentModel
Imports System.Web.UI.WebControls
Imports RENVATEC.Utilities
Imports System.Data.SqlClient
Imports System.Data
Imports System.Collections.ObjectModel
Imports Brinofen.Common

Namespace Welmera
  ''' <summary>
  ''' SalesItem
  ''' </summary>
  <Serializable()> _
  Public Class SalesItem
    Inherits MxBusinessObject

    ''' <summary>
    ''' The ID and PLU are Nullable(Of Long), so an absent value is Nothing rather than a numeric
    ''' sentinel; constructors write these fields directly and leave the cache unset.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private w_SalesItemId As Nullable(Of Long)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private w_Description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private w_ItemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private w_PLU As Nullable(Of Long)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private w_Department As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private w_Category As String

    ''' <summary>
    ''' Constructor for SalesItem
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Constructor for SalesItem
    ''' </summary>
    Public Sub New(ByVal salesItemId As Nullable(Of Long), ByVal description As String, ByVal itemCode As String, ByVal pLU As Nullable(Of Long), ByVal department As String, ByVal category As String)
      w_SalesItemId = salesItemId
      w_Description = description
      w_ItemCode = itemCode
      w_PLU = pLU
      w_Department = department
      w_Category = category

    End Sub

    ''' <summary>
    ''' Constructor for SalesItem
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
      ' Every column passes Nothing as the default argument; the explicit type argument makes the
      ' result a Nullable(Of Long) or String rather than leaving the type to be inferred from
      ' Nothing.
      w_SalesItemId = MxDataUtility.TryGetValueFromRow(Of Nullable(Of Long))(row, "SalesItemId", Nothing)
      w_Description = MxDataUtility.TryGetValueFromRow(Of String)(row, "Description", Nothing)
      w_ItemCode = MxDataUtility.TryGetValueFromRow(Of String)(row, "ItemCode", Nothing)
      w_PLU = MxDataUtility.TryGetValueFromRow(Of Nullable(Of Long))(row, "PLU", Nothing)
      w_Department = MxDataUtility.TryGetValueFromRow(Of String)(row, "Department", Nothing)
      w_Category = MxDataUtility.TryGetValueFromRow(Of String)(row, "Category", Nothing)

    End Sub

    ''' <summary>
    ''' Constructor for SalesItem
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
      ' Reads the current row, so Read must already have been called; with the optional flag left
      ' at True the reader closes straight after, which suits a single-row result.
      w_SalesItemId = MxDataUtility.TryGetValueFromReader(Of Nullable(Of Long))(reader, "SalesItemId", Nothing)
      w_Description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
      w_ItemCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
      w_PLU = MxDataUtility.TryGetValueFromReader(Of Nullable(Of Long))(reader, "PLU", Nothing)
      w_Department = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Department", Nothing)
      w_Category = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Category", Nothing)
      If closeAfterRead Then
        reader.Close()
      End If

    End Sub

    ''' <summary>
    ''' Constructor for SalesItem
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
      w_SalesItemId = MxDataUtility.TryGetValueFromDictionary(Of Nullable(Of Long))(dictionary, "SalesItemId", Nothing)
      ' Strings default to String.Empty here instead of Nothing, while the nullable fields still
      ' default to Nothing.
      w_Description = MxDataUtility.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
      w_ItemCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
      w_PLU = MxDataUtility.TryGetValueFromDictionary(Of Nullable(Of Long))(dictionary, "PLU", Nothing)
      w_Department = MxDataUtility.TryGetValueFromDictionary(dictionary, "Department", String.Empty)
      w_Category = MxDataUtility.TryGetValueFromDictionary(dictionary, "Category", String.Empty)

    End Sub

    ''' <summary>
    ''' SalesItem.SalesItemId
    ''' </summary>
    Public Overridable Property SalesItemId() As Nullable(Of Long)
      Get
        Return w_SalesItemId
      End Get
      Set(ByVal value As Nullable(Of Long))
        ' Assigns unconditionally, so even an unchanged value discards the cache and the next
        ' Items read rebuilds it.
        w_SalesItemId = value
        w_Items = Nothing
      End Set
    End Property

    ''' <summary>
    ''' SalesItem.Description
    ''' </summary>
    Public Overridable Property Description() As String
      Get
        Return w_Description
      End Get
      Set(ByVal value As String)
        w_Description = value
        w_Items = Nothing
      End Set
    End Property

    ''' <summary>
    ''' SalesItem.ItemCode
    ''' </summary>
    Public Overridable Property ItemCode() As String
      Get
        Return w_ItemCode
      End Get
      Set(ByVal value As String)
        w_ItemCode = value
        w_Items = Nothing
      End Set
    End Property

    ''' <summary>
    ''' SalesItem.PLU
    ''' </summary>
    Public Overridable Property PLU() As Nullable(Of Long)
      Get
        Return w_PLU
      End Get
      Set(ByVal value As Nullable(Of Long))
        w_PLU = value
        w_Items = Nothing
      End Set
    End Property

    ''' <summary>
    ''' SalesItem.Department
    ''' </summary>
    Public Overridable Property Department() As String
      Get
        Return w_Department
      End Get
      Set(ByVal value As String)
        w_Department = value
        w_Items = Nothing
      End Set
    End Property

    ''' <summary>
    ''' SalesItem.Category
    ''' </summary>
    Public Overridable Property Category() As String
      Get
        Return w_Category
      End Get
      Set(ByVal value As String)
        w_Category = value
        w_Items = Nothing
      End Set
    End Property

    Private w_Items As Dictionary(Of String, Object)

    ''' <summary>
    ''' return properties and values as dictionary
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
      Get
        ' Boxes the current field values under their property names; a Nullable holding no value
        ' is stored as Nothing.
        If w_Items Is Nothing Then
          w_Items = New Dictionary(Of String, Object)
          w_Items.Add("SalesItemId", w_SalesItemId)
          w_Items.Add("Description", w_Description)
          w_Items.Add("ItemCode", w_ItemCode)
          w_Items.Add("PLU", w_PLU)
          w_Items.Add("Department", w_Department)
          w_Items.Add("Category", w_Category)
        End If
        Return w_Items
      End Get
    End Property

    ''' <summary>
    ''' Empty instance of SalesItem
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared w_Empty As SalesItem
    ''' <summary>
    ''' Empty instance of SalesItem
    ''' </summary>
    Public Shared ReadOnly Property Empty() As SalesItem
      Get
        ' Built once and shared by every later caller, so a change through its setters is visible
        ' to all of them. Its strings are String.Empty, unlike the Nothing a missing column gives
        ' in the row and reader constructors.
        If w_Empty Is Nothing Then
          w_Empty = New SalesItem() With _
                    { _
                                        .SalesItemId = Nothing, _
                                        .Description = String.Empty, _
                                        .ItemCode = String.Empty, _
                                        .PLU = Nothing, _
                                        .Department = String.Empty, _
                                        .Category = String.Empty _
                    }
        End If
        Return w_Empty
      End Get
    End Property

    ''' <summary>
    ''' Creates a PropertyInfoCollection for SalesItem
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
      ' Properties are found by name string, so a renamed property must be renamed here too or
      ' GetProperty adds Nothing; the Add order sets the collection order.
      Dim type = GetType(SalesItem)
      Dim propertyInfo = New PropertyInfoCollection()
      propertyInfo.Add(type.GetProperty("SalesItemId"))
      propertyInfo.Add(type.GetProperty("Description"))
      propertyInfo.Add(type.GetProperty("ItemCode"))
      propertyInfo.Add(type.GetProperty("PLU"))
      propertyInfo.Add(type.GetProperty("Department"))
      propertyInfo.Add(type.GetProperty("Category"))
      Return propertyInfo

    End Function

    ''' <summary>
    ''' Method to return properties to be loaded for the SalesItem
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
      ' CreateReader passes this same set to the data reader it builds.
      Return PropertyInformation()

    End Function

  End Class

  ''' <summary>
  ''' List of SalesItem
  ''' </summary>
  <Serializable()> _
  Public Class SalesItemList
    Inherits List(Of SalesItem)

    Public Sub New()

    End Sub

    ''' <summary>
    ''' closeAfterRead is optional and defaults to True, so one constructor covers both call forms.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
      Try
        While reader.Read
          ' Passing False keeps each item's constructor from closing the reader between rows; an
          ' empty reader yields an empty list.
          Me.Add(New SalesItem(reader, False))
        End While
      Finally
        ' Runs even if an item fails to build, closing only when asked and still open.
        If Not reader.IsClosed Then
          If closeAfterRead Then
            reader.Close()
          End If
        End If
      End Try

    End Sub

    Public Sub New(ByVal table As DataTable)
      For Each row As DataRow In table.Rows
        ' One item per row, in the table's row order.
        Me.Add(New SalesItem(row))
      Next

    End Sub

    ''' <summary>
    ''' Returns a list of MxBusinessObjects
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
      ' New list typed as MxBusinessObject holding the same items; changing its membership leaves
      ' this list untouched.
      Return New List(Of MxBusinessObject)(Me.ToArray())

    End Function

    ''' <summary>
    ''' Create a MxBusinessObjectDataReader from this collection
    ''' </summary>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of SalesItem)
      ' Passes this list itself, not a copy, with the reader property set.
      Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of SalesItem)(CType(Me, IList(Of SalesItem)), SalesItem.ReaderPropertyInformation)
    End Function

  End Class

End Namespace
