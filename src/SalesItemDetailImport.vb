' Holds a sales item code, an item id, an interval start date, two Double counts and a service
' type. The entity can be loaded from a data row, a dictionary or another instance. Row and
' dictionary loads go through DataHelper and write fields directly, while the copy constructor
' goes through the setters and so raises change events. Fallback values are MinValue markers for
' numbers and MxConstants.DATETIME_NULL for the date, the same values Empty holds. Items and
' PropertyInformation expose the same six names in the same order.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Data
Imports Brinofen.Common.Data
<Serializable()> _
Public Class SalesItemDetailImport
	Inherits EntityBase
#Region " Class Member Declarations "		
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _salesItemCode As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _itemId As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _intervalStart As Date
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _transactionCount As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _lastYearCount As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _serviceType As Integer
	Private _items As Dictionary(Of String, Object)
#End Region 

#Region " Public Properties "
	Public Overridable Property SalesItemCode As String
		 Get 
			Return _salesItemCode
		 End Get
		 Set(ByVal Value As String)
			' OrElse order keeps _salesItemCode.Equals from running when the field is Nothing.
			' Comparison is ordinal and case-sensitive.
			If (_salesItemCode Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _salesItemCode.Equals(Value)) OrElse (Value Is Nothing AndAlso _salesItemCode IsNot Nothing) Then
				_salesItemCode = Value
				_items = Nothing
				OnPropertyChanged("SalesItemCode")
			End If
		 End Set
	 End Property	
       Public Overridable Property ItemId As Long
           Get
               Return _itemId
           End Get
           Set(ByVal Value As Long)
               ' Long, Date, Double and Integer values are boxed by CObj and never Nothing. Here,
               ' and in the four setters below, only the Equals test decides whether a change is
               ' stored.
               If (CObj(_itemId) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not _itemId.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(_itemId) IsNot Nothing) Then
                   _itemId = Value
                   _items = Nothing
                   OnPropertyChanged("ItemId")
               End If
           End Set
       End Property
       Public Overridable Property IntervalStart As Date
           Get
               Return _intervalStart
           End Get
           Set(ByVal Value As Date)
               ' Date.Equals compares ticks only, so two dates with the same ticks but a different
               ' Kind raise no change.
               If (CObj(_intervalStart) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not _intervalStart.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(_intervalStart) IsNot Nothing) Then
                   _intervalStart = Value
                   _items = Nothing
                   OnPropertyChanged("IntervalStart")
               End If
           End Set
       End Property
       Public Overridable Property TransactionCount As Double
           Get
               Return _transactionCount
           End Get
           Set(ByVal Value As Double)
               ' Double.Equals is exact, so 1.0 replaced by 0.9999999 raises a change.
               ' Double.MinValue equals only itself.
               If (CObj(_transactionCount) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not _transactionCount.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(_transactionCount) IsNot Nothing) Then
                   _transactionCount = Value
                   _items = Nothing
                   OnPropertyChanged("TransactionCount")
               End If
           End Set
       End Property
       Public Overridable Property LastYearCount As Double
           Get
               Return _lastYearCount
           End Get
           Set(ByVal Value As Double)
               If (CObj(_lastYearCount) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not _lastYearCount.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(_lastYearCount) IsNot Nothing) Then
                   _lastYearCount = Value
                   _items = Nothing
                   OnPropertyChanged("LastYearCount")
               End If
           End Set
       End Property
       Public Overridable Property ServiceType As Integer
           Get
               Return _serviceType
           End Get
           Set(ByVal Value As Integer)
               If (CObj(_serviceType) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not _serviceType.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(_serviceType) IsNot Nothing) Then
                   _serviceType = Value
                   _items = Nothing
                   OnPropertyChanged("ServiceType")
               End If
           End Set
       End Property
#End Region 

#Region " Public Methods "
       ''' <summary>
       ''' Numeric fields start at 0 and the code at Nothing, not at the markers Empty uses.
       ''' </summary>
       Public Sub New()
       End Sub
       Public Sub New(ByVal salesItemCode As String _
            , ByVal itemId As Long _
            , ByVal intervalStart As Date _
            , ByVal transactionCount As Double _
            , ByVal lastYearCount As Double _
            , ByVal serviceType As Integer)
           Me._salesItemCode = salesItemCode
           Me._itemId = itemId
           Me._intervalStart = intervalStart
           Me._transactionCount = transactionCount
           Me._lastYearCount = lastYearCount
           Me._serviceType = serviceType
       End Sub

       ''' <summary>
       ''' Loads the entity of SalesItemDetailImport from an already-open DataReader
       ''' </summary>
       ''' <param name="reader">The reader object containing the record to load</param>
       Public Sub New(ByVal reader As IDataReader)
           Me.New(reader, True)
       End Sub
	
	''' <summary>
	''' Reads only the current row, so the caller must have called Read. Of String and Of Date are
	''' written out, while the Long, Double and Integer calls take their type from the fallback.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
           Me._salesItemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "SalesItemCode", Nothing)
           Me._itemId = DataHelper.TryGetValueFromReader(reader, "ItemId", Long.MinValue)
           Me._intervalStart = DataHelper.TryGetValueFromReader(Of Date)(reader, "IntervalStart", MxConstants.DATETIME_NULL)
           Me._transactionCount = DataHelper.TryGetValueFromReader(reader, "TransactionCount", Double.MinValue)
           Me._lastYearCount = DataHelper.TryGetValueFromReader(reader, "LastYearCount", Double.MinValue)
           Me._serviceType = DataHelper.TryGetValueFromReader(reader, "ServiceType", Integer.MinValue)
           ' Closing here ends the reader, so pass False when more rows follow.
           If closeAfterRead Then reader.Close()
       End Sub


       ''' <summary>
       ''' The string fallback is String.Empty here, while the reader constructor passes Nothing.
       ''' </summary>
       Public Sub New(ByVal dictionary As IDictionary)
           Me._salesItemCode = DataHelper.TryGetValueFromDictionary(dictionary, "SalesItemCode", String.empty)
           Me._itemId = DataHelper.TryGetValueFromDictionary(dictionary, "ItemId", Long.MinValue)
           Me._intervalStart = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "IntervalStart", MxConstants.DATETIME_NULL)
           Me._transactionCount = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionCount", Double.MinValue)
           Me._lastYearCount = DataHelper.TryGetValueFromDictionary(dictionary, "LastYearCount", Double.MinValue)
           Me._serviceType = DataHelper.TryGetValueFromDictionary(dictionary, "ServiceType", Integer.MinValue)
	End Sub
			
	''' <summary>
	''' Copies through the setters, so each value that differs from the new instance's default
	''' raises a change. Copying ItemId 7 raises ItemId, but copying ItemId 0 or a Nothing
	''' SalesItemCode raises nothing. A Nothing source throws on its first property read.
	''' </summary>
	Public Sub New(ByVal source As SalesItemDetailImport)
           Me.SalesItemCode = source.SalesItemCode
           Me.ItemId = source.ItemId
           Me.IntervalStart = source.IntervalStart
           Me.TransactionCount = source.TransactionCount
           Me.LastYearCount = source.LastYearCount
           Me.ServiceType = source.ServiceType
	End Sub

       <System.Xml.Serialization.XmlIgnore()> _
       Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
           Get
               ' Keys match PropertyInformation. Value-type fields are boxed as copies at build
               ' time, so a later setter call clears the dictionary rather than editing it.
               If _items Is Nothing Then
                   _items = New Dictionary(Of String, Object)
                   _items.Add("SalesItemCode", _salesItemCode)
                   _items.Add("ItemId", _itemId)
                   _items.Add("IntervalStart", _intervalStart)
                   _items.Add("TransactionCount", _transactionCount)
                   _items.Add("LastYearCount", _lastYearCount)
                   _items.Add("ServiceType", _serviceType)
               End If
               Return _items
           End Get
       End Property

       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private Shared _empty As SalesItemDetailImport
       Public Shared ReadOnly Property Empty() As SalesItemDetailImport
           Get
               ' On the new instance, ItemId goes from 0 to Long.MinValue and SalesItemCode from
               ' Nothing to String.Empty, each raising a change. The instance is then reused by
               ' every later caller.
               If _empty Is Nothing Then
                   Dim emptyInstance As New SalesItemDetailImport
                   With emptyInstance
                    .SalesItemCode = String.empty
                    .ItemId = Long.MinValue
                    .IntervalStart = MxConstants.DATETIME_NULL
                    .TransactionCount = Double.MinValue
                    .LastYearCount = Double.MinValue
                    .ServiceType = Integer.MinValue
                   End With
                   _empty = emptyInstance
               End If
               Return _empty
           End Get
       End Property

       ''' <summary>
       ''' Built by reflection on each call. Each string must match a property name exactly, or
       ''' GetProperty adds Nothing to the collection.
       ''' </summary>
       Public Shared Function PropertyInformation() As PropertyInfoCollection
           Dim infoCollection As New PropertyInfoCollection
           With GetType(SalesItemDetailImport)			    
			infoCollection.Add(.GetProperty("SalesItemCode"))				
               infoCollection.Add(.GetProperty("ItemId"))
               infoCollection.Add(.GetProperty("IntervalStart"))
               infoCollection.Add(.GetProperty("TransactionCount"))
               infoCollection.Add(.GetProperty("LastYearCount"))
               infoCollection.Add(.GetProperty("ServiceType"))
		End With
           Return infoCollection
       End Function

       ''' <summary>
       ''' Returns the same six properties as PropertyInformation, in the same order.
       ''' </summary>
       Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
           Return PropertyInformation()
       End Function
       
#End Region 
End Class
