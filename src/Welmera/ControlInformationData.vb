' Holds one record of six values (store, business date, transaction type ID, control type, amount
' and quantity), built from explicit arguments, a DataRow, an IDataReader or an IDictionary. Each
' setter stores a value only when it differs from the current one, then drops the cached Items
' dictionary and raises a change notification, so the next read of Items rebuilds it from the
' current fields. PropertyInformation names the six properties by reflection. The companion list
' fills itself from a reader or table and turns its contents back into a data reader shaped by
' that property set. A lazily created shared Empty instance carries sentinel values.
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
  ''' ControlInformationData
  ''' </summary>
  <Serializable()> _
  Public Class ControlInformationData
    Inherits Brinofen.Common.Domain.EntityBase

    ''' <summary>
    ''' Backing fields for the six properties; constructors write them directly, bypassing the
    ''' setters, so building an instance raises no change notification and leaves the Items cache
    ''' unset.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _Store As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _BusinessDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _TransTypeID As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _ControlType As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _Amount As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _Qty As Int64

    ''' <summary>
    ''' Constructor for Brinofen.BusinessObjects.Welmera.ControlInformationData
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Constructor for Brinofen.BusinessObjects.Welmera.ControlInformationData
    ''' </summary>
    Public Sub New(ByVal store As String, ByVal businessDate As DateTime, ByVal transTypeID As Int32, ByVal controlType As String, ByVal amount As Int64, ByVal qty As Int64)
      _Store = store
      _BusinessDate = businessDate
      _TransTypeID = transTypeID
      _ControlType = controlType
      _Amount = amount
      _Qty = qty

    End Sub

    ''' <summary>
    ''' Constructor for Brinofen.BusinessObjects.Welmera.ControlInformationData
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
      ' Each column is read by name, with a sentinel as the default argument: Nothing for the
      ' strings, Integer.MinValue or Long.MinValue for the numbers, and MxConstants.DATETIME_NULL
      ' for the date. The string reads name their type because Nothing alone gives nothing to
      ' infer it from.
      _Store = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "Store", Nothing)
      _BusinessDate = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "BusinessDate", MxConstants.DATETIME_NULL)
      _TransTypeID = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "TransTypeID", Integer.MinValue)
      _ControlType = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "ControlType", Nothing)
      _Amount = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "Amount", Long.MinValue)
      _Qty = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "Qty", Long.MinValue)

    End Sub

    ''' <summary>
    ''' Constructor for Brinofen.BusinessObjects.Welmera.ControlInformationData
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
      ' Passes True, so the reader is closed once this single row is read; use the two-argument
      ' form when more rows follow.
      Me.New(reader, True)

    End Sub

    ''' <summary>
    ''' Constructor for Brinofen.BusinessObjects.Welmera.ControlInformationData
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
      ' Reads the reader's current row, so the caller must already have called Read; names and
      ' sentinels match the DataRow constructor.
      _Store = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "Store", Nothing)
      _BusinessDate = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "BusinessDate", MxConstants.DATETIME_NULL)
      _TransTypeID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "TransTypeID", Integer.MinValue)
      _ControlType = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "ControlType", Nothing)
      _Amount = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "Amount", Long.MinValue)
      _Qty = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "Qty", Long.MinValue)
      ' The list class passes False here so the reader stays open for its next Read call.
      If closeAfterRead Then
        reader.Close()
      End If

    End Sub

    ''' <summary>
    ''' Constructor for Brinofen.BusinessObjects.Welmera.ControlInformationData
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
      ' Unlike the row and reader constructors, missing strings default to String.Empty rather
      ' than Nothing, matching the Empty instance.
      _Store = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Store", String.Empty)
      _BusinessDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "BusinessDate", MxConstants.DATETIME_NULL)
      _TransTypeID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "TransTypeID", Integer.MinValue)
      _ControlType = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ControlType", String.Empty)
      _Amount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Amount", Long.MinValue)
      _Qty = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Qty", Long.MinValue)

    End Sub

    ''' <summary>
    ''' Brinofen.BusinessObjects.Welmera.ControlInformationData.Store
    ''' </summary>
    Public Overridable Property Store() As String
      Get
        Return _Store
      End Get
      Set(ByVal value As String)
        ' Treats Nothing as a distinct value: Nothing to "A" passes the first test, "A" to "B" the
        ' second, "A" to Nothing the third, "A" to "A" none. Because the Nothing check comes
        ' first, _Store.Equals is never called on Nothing. String.Equals is ordinal and
        ' case-sensitive, and String.Empty versus Nothing counts as a change.
        If _Store Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso Not _Store.Equals(value) OrElse value Is Nothing AndAlso _Store IsNot Nothing Then
          _Store = value
          ' Clearing the cache before the notification means a handler that reads Items sees the
          ' new value.
          _Items = Nothing
          OnPropertyChanged("Store")
        End If
      End Set
    End Property


    ''' <summary>
    ''' Brinofen.BusinessObjects.Welmera.ControlInformationData.BusinessDate
    ''' </summary>
    Public Overridable Property BusinessDate() As DateTime
      Get
        Return _BusinessDate
      End Get
      Set(ByVal value As System.DateTime)
        If _BusinessDate = Nothing AndAlso value <> Nothing OrElse value <> Nothing AndAlso Not _BusinessDate.Equals(value) OrElse value = Nothing AndAlso _BusinessDate <> Nothing Then
          _BusinessDate = value
          _Items = Nothing
          OnPropertyChanged("BusinessDate")
        End If
      End Set
    End Property


    ''' <summary>
    ''' Brinofen.BusinessObjects.Welmera.ControlInformationData.TransTypeID
    ''' </summary>
    Public Overridable Property TransTypeID() As Int32
      Get
        Return _TransTypeID
      End Get
      Set(ByVal value As Int32)
        ' For a value type, Nothing is the type's default (0 here, DateTime.MinValue for the
        ' date), so the tests reduce to inequality: 0 to 5 passes the first, 5 to 7 the second, 5
        ' to 0 the third, 5 to 5 none.
        If _TransTypeID = Nothing AndAlso value <> Nothing OrElse value <> Nothing AndAlso Not _TransTypeID.Equals(value) OrElse value = Nothing AndAlso _TransTypeID <> Nothing Then
          _TransTypeID = value
          _Items = Nothing
          OnPropertyChanged("TransTypeID")
        End If
      End Set
    End Property


    ''' <summary>
    ''' Brinofen.BusinessObjects.Welmera.ControlInformationData.ControlType
    ''' </summary>
    Public Overridable Property ControlType() As String
      Get
        Return _ControlType
      End Get
      Set(ByVal value As String)
        If _ControlType Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso Not _ControlType.Equals(value) OrElse value Is Nothing AndAlso _ControlType IsNot Nothing Then
          _ControlType = value
          _Items = Nothing
          OnPropertyChanged("ControlType")
        End If
      End Set
    End Property


    ''' <summary>
    ''' Brinofen.BusinessObjects.Welmera.ControlInformationData.Amount
    ''' </summary>
    Public Overridable Property Amount() As Int64
      Get
        Return _Amount
      End Get
      Set(ByVal value As Int64)
        If _Amount = Nothing AndAlso value <> Nothing OrElse value <> Nothing AndAlso Not _Amount.Equals(value) OrElse value = Nothing AndAlso _Amount <> Nothing Then
          _Amount = value
          _Items = Nothing
          OnPropertyChanged("Amount")
        End If
      End Set
    End Property


    ''' <summary>
    ''' Brinofen.BusinessObjects.Welmera.ControlInformationData.Qty
    ''' </summary>
    Public Overridable Property Qty() As Int64
      Get
        Return _Qty
      End Get
      Set(ByVal value As Int64)
        If _Qty = Nothing AndAlso value <> Nothing OrElse value <> Nothing AndAlso Not _Qty.Equals(value) OrElse value = Nothing AndAlso _Qty <> Nothing Then
          _Qty = value
          _Items = Nothing
          OnPropertyChanged("Qty")
        End If
      End Set
    End Property


    ''' <summary>
    ''' Cached snapshot of the fields; Nothing after construction and after any setter that changes
    ''' a value.
    ''' </summary>
    Private _Items As Dictionary(Of String, Object)

    ''' <summary>
    ''' return properties and values as dictionary
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
      Get
        ' Built only when no cached copy exists; the values are copied from the fields at that
        ' moment, so it stays current only because each setter clears it.
        If _Items Is Nothing Then
          _Items = New Dictionary(Of String, Object)
          _Items.Add("Store", _Store)
          _Items.Add("BusinessDate", _BusinessDate)
          _Items.Add("TransTypeID", _TransTypeID)
          _Items.Add("ControlType", _ControlType)
          _Items.Add("Amount", _Amount)
          _Items.Add("Qty", _Qty)
        End If
        Return _Items
      End Get
    End Property

    ''' <summary>
    ''' Empty instance of Brinofen.BusinessObjects.Welmera.ControlInformationData
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _Empty As ControlInformationData
    ''' <summary>
    ''' Empty instance of Brinofen.BusinessObjects.Welmera.ControlInformationData
    ''' </summary>
    Public Shared ReadOnly Property [Empty]() As ControlInformationData
      Get
        ' Created on first access and returned on every later call, so all callers share one
        ' object and a change through its setters is seen by all of them.
        If _Empty Is Nothing Then
          _Empty = New ControlInformationData() With _
                    { _
                                        .Store = String.Empty, _
                                        .BusinessDate = MxConstants.DATETIME_NULL, _
                                        .TransTypeID = Integer.MinValue, _
                                        .ControlType = String.Empty, _
                                        .Amount = Long.MinValue, _
                                        .Qty = Long.MinValue _
                    }
        End If
        Return _Empty
      End Get
    End Property

    ''' <summary>
    ''' Creates a PropertyInfoCollection for Brinofen.BusinessObjects.Welmera.ControlInformationData
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
      ' Each property is looked up by its name string; GetProperty returns Nothing for an unknown
      ' name, so a renamed property must be renamed here too. The Add order sets the collection
      ' order.
      Dim type = GetType(ControlInformationData)
      Dim propertyInfo = New PropertyInfoCollection()
      propertyInfo.Add(type.GetProperty("Store"))
      propertyInfo.Add(type.GetProperty("BusinessDate"))
      propertyInfo.Add(type.GetProperty("TransTypeID"))
      propertyInfo.Add(type.GetProperty("ControlType"))
      propertyInfo.Add(type.GetProperty("Amount"))
      propertyInfo.Add(type.GetProperty("Qty"))
      Return propertyInfo

    End Function

    ''' <summary>
    ''' Method to return properties to be loaded for the Brinofen.BusinessObjects.Welmera.ControlInformationData
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
      ' CreateReader in the list class passes this same six-property set to the data reader it
      ' builds.
      Return PropertyInformation()

    End Function

  End Class

  ''' <summary>
  ''' List of Brinofen.BusinessObjects.Welmera.ControlInformationData
  ''' </summary>
  <Serializable()> _
  Public Class ControlInformationDataList
    Inherits List(Of ControlInformationData)

    Public Sub New() : End Sub
    Public Sub New(ByVal reader As System.Data.IDataReader)
      Me.New(reader, True)

    End Sub

    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
      Try
        ' One entity per row; passing False stops the entity constructor from closing the reader
        ' between rows. A reader with no rows yields an empty list.
        While reader.Read
          Me.Add(New ControlInformationData(reader, False))
        End While
      Finally
        ' Runs even when building an entity throws, and closes only when asked, leaving the reader
        ' to the caller when closeAfterRead is False.
        If Not reader.IsClosed Then
          If closeAfterRead Then
            reader.Close()
          End If
        End If
      End Try

    End Sub

    Public Sub New(ByVal table As System.Data.DataTable)
      For Each row As DataRow In table.Rows
        Me.Add(New ControlInformationData(row))
      Next

    End Sub

    ''' <summary>
    ''' Returns a list of EntityBase objects
    ''' </summary>
    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
      ' Copies the elements into a new list typed as the base class; changing its membership
      ' leaves this list alone, though both hold the same entity objects.
      Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray())

    End Function

    ''' <summary>
    ''' Create a MxBusinessObjectDataReader from this collection
    ''' </summary>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ControlInformationData)
      ' Passes this list itself, cast to IList without copying, along with the reader property
      ' set.
      Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ControlInformationData)(CType(Me, System.Collections.Generic.IList(Of ControlInformationData)), ControlInformationData.ReaderPropertyInformation)
    End Function

  End Class

End Namespace
