' Holds one closing-stock record (entity, item, day, quantity and value) and a list type that
' loads, exposes and copies many such records. A record can be filled from a data reader row, a
' dictionary, explicit values or another record. Any field a source lacks gets a MinValue-style
' fallback, the same values the shared Empty instance holds. Every setter clears the cached Items
' dictionary, so the next read of Items rebuilds it from the current fields. The list reads all
' rows from one reader, can turn itself back into a reader through ReaderPropertyInformation, and
' can make a per-record copy.
Imports System.Reflection
Imports RENVATEC.Utilities

#Region " ClosingStock "

<Serializable()> _
Public Class ClosingStock
    Inherits MxBusinessObject

#Region " Properties "

    ''' <summary>
    ''' The five fields are the only real state; Items is derived from them on demand.
    ''' </summary>
    Private _entityID As Int64
    Private _itemID As Int64
    Private _calendarDay As Date
    Private _closingStockQty As Double
    Private _closingStockValue As Decimal

    Public Overridable Property EntityID() As Int64
        Get
            Return _entityID
        End Get
        Set(ByVal Value As Int64)
            _entityID = Value
            ' Clearing the cache is what keeps Items current. For example, after Items has been
            ' read, setting EntityID to 7 drops the dictionary, and the next read of Items lists 7
            ' instead of the old value.
            _items = Nothing
        End Set
    End Property
    Public Overridable Property ItemID() As Int64
        Get
            Return _itemID
        End Get
        Set(ByVal Value As Int64)
            _itemID = Value
            _items = Nothing
        End Set
    End Property
    Public Overridable Property CalendarDay() As Date
        Get
            Return _calendarDay
        End Get
        Set(ByVal Value As Date)
            _calendarDay = Value
            _items = Nothing
        End Set
    End Property
    Public Overridable Property ClosingStockQty() As Double
        Get
            Return _closingStockQty
        End Get
        Set(ByVal Value As Double)
            _closingStockQty = Value
            _items = Nothing
        End Set
    End Property
    Public Overridable Property ClosingStockValue() As Decimal
        Get
            Return _closingStockValue
        End Get
        Set(ByVal Value As Decimal)
            _closingStockValue = Value
            _items = Nothing
        End Set
    End Property

#End Region

#Region " Constructors "

    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Fields are written directly, so Items stays unbuilt until it is first read.
    ''' </summary>
    Public Sub New(ByVal entityID As Int64, ByVal itemID As Int64, ByVal calendarDay As Date, ByVal closingStockQty As Double, ByVal closingStockValue As Decimal)

        Me._entityID = entityID
        Me._itemID = itemID
        Me._calendarDay = calendarDay
        Me._closingStockQty = closingStockQty
        Me._closingStockValue = closingStockValue
    End Sub
    ''' <summary>
    ''' Reads only the row the reader is already positioned on, so the caller must have called Read
    ''' first. Each third argument is the fallback passed to TryGetValueFromReader, and these are
    ''' the same values Empty uses.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

        _entityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "EntityID", Int64.MinValue)
        _itemID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "ItemID", Int64.MinValue)
        _calendarDay = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Date)(reader, "CalendarDay", MxConstants.DATETIME_NULL)
        _closingStockQty = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Double)(reader, "ClosingStockQty", Double.MinValue)
        _closingStockValue = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "ClosingStockValue", Decimal.MinValue)

     
        ' Closing ends the whole result set, so a caller that reads several rows, as
        ' ClosingStockList does, passes False.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub
    ''' <summary>
    ''' Uses the same keys and fallbacks as the reader constructor, but takes the values from a
    ''' dictionary.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        _entityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "EntityID", Int64.MinValue)
        _itemID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "ItemID", Int64.MinValue)
        _calendarDay = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "CalendarDay", MxConstants.DATETIME_NULL)
        _closingStockQty = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "ClosingStockQty", Double.MinValue)
        _closingStockValue = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "ClosingStockValue", Decimal.MinValue)

    End Sub

    ''' <summary>
    ''' Copies through the public setters; all five fields are value types, so the new record shares
    ''' no state with source.
    ''' </summary>
    Public Sub New(ByVal source As ClosingStock)

        Me.EntityID = source.EntityID
        Me.ItemID = source.ItemID
        Me.CalendarDay = source.CalendarDay
        Me.ClosingStockQty = source.ClosingStockQty
        Me.ClosingStockValue = source.ClosingStockValue
    End Sub
      
  
#End Region

#Region " Overrides "

    ''' <summary>
    ''' Lazy cache behind Items; Nothing means it must be rebuilt on the next read.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' XmlIgnore keeps XML serialization from writing this derived dictionary. Its keys match the
    ''' property names and the column names the constructors read.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("EntityID", _entityID)
                _items.Add("ItemID", _itemID)
                _items.Add("CalendarDay", _calendarDay)
                _items.Add("ClosingStockQty", _closingStockQty)
                _items.Add("ClosingStockValue", _closingStockValue)

            End If
            Return _items
        End Get
    End Property


#End Region

#Region " Shared "

    Private Shared _empty As ClosingStock
    ''' <summary>
    ''' Built on first access and then returned as the same instance every time, so any caller that
    ''' changes its properties changes what every later caller of Empty gets.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ClosingStock
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New ClosingStock

                With emptyInstance
                    .EntityID = Int64.MinValue
                    .ItemID = Int64.MinValue
                    .CalendarDay = MxConstants.DATETIME_NULL
                    .ClosingStockQty = Double.MinValue
                    .ClosingStockValue = Decimal.MinValue
                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Looks up the five properties by name through reflection and adds them in a fixed order.
    ''' GetProperty returns Nothing for a name that matches no public property, so renaming a
    ''' property means updating its string here.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim pic As New PropertyInfoCollection
        Dim type As Type = GetType(ClosingStock)

        pic.Add(type.GetProperty("EntityID"))
        pic.Add(type.GetProperty("ItemID"))
        pic.Add(type.GetProperty("CalendarDay"))
        pic.Add(type.GetProperty("ClosingStockQty"))
        pic.Add(type.GetProperty("ClosingStockValue"))

     

        Return pic
    End Function

    ''' <summary>
    ''' Gives CreateReader exactly the property set from PropertyInformation.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection

        Return PropertyInformation()
    End Function

#End Region

End Class

#Region " ClosingStockList "

<Serializable()> _
Public Class ClosingStockList
    Inherits List(Of ClosingStock)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Reads every remaining row and builds each record with closeAfterRead False, so the loop can
    ''' keep reading.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

        MyBase.New()

        Try
            While reader.Read

                Me.Add(New ClosingStock(reader, False))

            End While
        Finally
            ' The Finally block runs even if building a record throws. It closes the reader only
            ' when the caller asked for that and the reader is still open.
            If reader.IsClosed = False Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try

    End Sub
    ''' <summary>
    ''' The new list holds the same record instances, not copies, so a change made through either
    ''' list shows in both.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)

        Return New List(Of MxBusinessObject)(Me.ToArray)

    End Function
    ''' <summary>
    ''' Exposes the list as a data reader whose fields are the properties from
    ''' ReaderPropertyInformation.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of ClosingStock)

        Return New MxBusinessObjectDataReader(Of ClosingStock)(Me, ClosingStock.ReaderPropertyInformation)

    End Function
    ''' <summary>
    ''' Unlike ToBusinessObjectList, this copies each record through the copy constructor, so
    ''' editing the result leaves this list untouched.
    ''' </summary>
    Public Function Copy() As ClosingStockList

        Dim result As New ClosingStockList

        For Each item As ClosingStock In Me
            result.Add(New ClosingStock(item))
        Next

        Return result
    End Function

End Class

#End Region


#End Region
