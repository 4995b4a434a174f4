' Holds one store's attendance figures for a trading period and exposes them in three ways: typed
' properties, a lazily built name-to-value Items dictionary, and a reflection-based property list.
' Instances come from the field-by-field constructor, from an IDictionary keyed by the property
' names, or from the shared Empty instance. Every property setter clears the cached Items
' dictionary, so Items is rebuilt from the current field values on the next read. The same seven
' key strings appear in the dictionary constructor, in Items and in PropertyInformation, so
' renaming a property means updating all three.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.BusinessObjects.Helpers

Namespace Labour
   <Serializable()> _
   Public Class AttendanceChecksum
      Inherits MxBusinessObject

      ' read only
      Public ReadOnly Property Variance() As Double
         Get
            ' Computed on each read and never stored, so it does not appear in Items. For example,
            ' 40.5 attendance hours against 38 processed hours gives 2.5, and a negative result
            ' means more hours were processed than attended. On Empty both operands are
            ' Double.MinValue, so the result is 0.
            Return AttendanceHours - ProcessedHours

         End Get

      End Property

      ' read/write

      Public Overridable Property StoreName() As String
         Get
            Return _storeName
         End Get
         Set(ByVal value As String)
            _storeName = value
            ' Items holds boxed copies of the field values taken when it was built, so each setter
            ' discards it. Without this, Items would keep returning the old value.
            _items = Nothing
         End Set
      End Property
      Private _storeName As String


      Public Overridable Property StoreNumber() As String
         Get
            Return _storeNumber
         End Get
         Set(ByVal value As String)
            _storeNumber = value
            _items = Nothing
         End Set
      End Property
      Private _storeNumber As String


      Public Overridable Property EntityID() As Long
         Get
            Return _entityID
         End Get
         Set(ByVal value As Long)
            _entityID = value
            _items = Nothing
         End Set
      End Property
      Private _entityID As Long


      Public Overridable Property TradingStart() As DateTime
         Get
            Return _tradingStart
         End Get
         Set(ByVal value As DateTime)
            _tradingStart = value
            _items = Nothing
         End Set
      End Property
      Private _tradingStart As DateTime


      Public Overridable Property TradingEnd() As DateTime
         Get
            Return _tradingEnd
         End Get
         Set(ByVal value As DateTime)
            _tradingEnd = value
            _items = Nothing
         End Set
      End Property
      Private _tradingEnd As DateTime


      Public Overridable Property AttendanceHours() As Double
         Get
            Return _attendanceHours
         End Get
         Set(ByVal value As Double)
            _attendanceHours = value
            _items = Nothing
         End Set
      End Property
      Private _attendanceHours As Double


      Public Overridable Property ProcessedHours() As Double
         Get
            Return _processedHours
         End Get
         Set(ByVal value As Double)
            _processedHours = value
            _items = Nothing
         End Set
      End Property
      Private _processedHours As Double



#Region " Constructors "

      ''' <summary>
      ''' Leaves the fields at their language defaults (Nothing for strings, 0, DateTime.MinValue),
      ''' not at the sentinel values that Empty and the dictionary constructor use.
      ''' </summary>
      Public Sub New()
         MyBase.New()
      End Sub


      Public Sub New( _
          ByVal storeName As String, _
          ByVal storeNumber As String, _
          ByVal entityID As Long, _
          ByVal tradingStart As DateTime, _
          ByVal tradingEnd As DateTime, _
          ByVal attendanceHours As Double, _
          ByVal processedHours As Double)

         MyBase.New()

         ' Fields are written directly rather than through the setters. _items is still Nothing
         ' here, so there is no cache to clear.
         _storeName = storeName
         _storeNumber = storeNumber
         _entityID = entityID
         _tradingStart = tradingStart
         _tradingEnd = tradingEnd
         _attendanceHours = attendanceHours
         _processedHours = processedHours


      End Sub


      Public Sub New(ByVal dictionary As IDictionary)
         MyBase.New()

         ' Each missing key falls back to the third argument. These fallbacks match the values
         ' Empty assigns, so a dictionary with none of the keys gives the same field values as
         ' Empty.
         _storeName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "StoreName", String.Empty)
         _storeNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
         _entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
         _tradingStart = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "TradingStart", MxConstants.DATETIME_NULL)
         _tradingEnd = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "TradingEnd", MxConstants.DATETIME_NULL)
         _attendanceHours = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "AttendanceHours", Double.MinValue)
         _processedHours = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "ProcessedHours", Double.MinValue)

      End Sub

#End Region


#Region " Items "

      <XmlIgnore()> _
      Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
         Get
            ' Built once on first read and reused until a setter clears it. Keys are the property
            ' names, added in the same order as in PropertyInformation.
            If _items Is Nothing Then
               _items = New Dictionary(Of String, Object)
               _items.Add("StoreName", _storeName)
               _items.Add("StoreNumber", _storeNumber)
               _items.Add("EntityID", _entityID)
               _items.Add("TradingStart", _tradingStart)
               _items.Add("TradingEnd", _tradingEnd)
               _items.Add("AttendanceHours", _attendanceHours)
               _items.Add("ProcessedHours", _processedHours)
            End If

            Return _items

         End Get

      End Property
      Private _items As Dictionary(Of String, Object)

#End Region


#Region " Empty "

      Public Shared ReadOnly Property Empty() As AttendanceChecksum
         Get
            ' Created on first access and then shared, so every caller gets the same instance and
            ' a change made through it is seen by all later callers of Empty. Values are set
            ' through the setters, each of which only clears the not-yet-built Items cache.
            If _empty Is Nothing Then
               Dim emptyInstance As New AttendanceChecksum
               With emptyInstance
                  .StoreName = String.Empty
                  .StoreNumber = String.Empty
                  .EntityID = Long.MinValue
                  .TradingStart = MxConstants.DATETIME_NULL
                  .TradingEnd = MxConstants.DATETIME_NULL
                  .AttendanceHours = Double.MinValue
                  .ProcessedHours = Double.MinValue
               End With
               _empty = emptyInstance
            End If

            Return _empty

         End Get
      End Property
      Private Shared _empty As AttendanceChecksum

#End Region


#Region " PropertyInformation "
      ''' <summary>
      ''' Builds a new collection by reflection on each call. Type.GetProperty returns Nothing for a
      ''' name that no longer matches a public property, so these strings must follow any rename.
      ''' </summary>
      Public Shared Function PropertyInformation() As PropertyInfoCollection
         Dim pic As New PropertyInfoCollection
         Dim t As Type = GetType(AttendanceChecksum)

         pic.Add(t.GetProperty("StoreName"))
         pic.Add(t.GetProperty("StoreNumber"))
         pic.Add(t.GetProperty("EntityID"))
         pic.Add(t.GetProperty("TradingStart"))
         pic.Add(t.GetProperty("TradingEnd"))
         pic.Add(t.GetProperty("AttendanceHours"))
         pic.Add(t.GetProperty("ProcessedHours"))

         Return pic

      End Function

      ''' <summary>
      ''' Reader columns are described by exactly the same seven properties as PropertyInformation.
      ''' </summary>
      Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
         Return PropertyInformation()
      End Function
#End Region


   End Class
End Namespace
