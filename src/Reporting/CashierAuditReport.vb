' Holds one row of a cashier audit report as a serializable entity, plus a list type that fills
' itself from a data reader. A row is built from explicit values, from the current record of an
' IDataReader, or from a dictionary; all three write the backing fields directly and raise no
' change notifications. Each property setter raises PropertyChanged only on a real change and
' drops the cached Items dictionary, which Items rebuilds from the fields on its next read.
' PropertyInformation lists the fourteen properties by name, and the list's CreateReader passes
' that list on to expose the rows as a reader.
Imports System.Reflection
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data.DataHelper

Namespace Reporting
	''' <summary>
	''' Represents a row of a DataTable Retrieved by the Report Service
	''' ClerkIdName,ServiceTypeID,Service Type,Sum-Qty, Sum-Net Amount,SumGrossAmount, RegisterSales, Percentage Over Total, Percent Sales
	''' </summary>
	''' <example>
	''' Example:
	''' ClerkIdName,ServiceTypeID,Service Type,Sum-Qty, Sum-Net Amount,SumGrossAmount, RegisterSales, Percentage Over Total, Percent Sales
	''' C1,7,CASHPAYMENT,0,0,0,<null> ,0,0
	''' C1,7,CHECK,3,-280,-280,<null> ,-0.003125,-1
	''' C1,11,,3,280,280,<null> ,0.003125,1
	''' Total,,,6,0,0,89632,0,0
	''' </example>
	<Serializable()>
	Public Class CashierAuditReport
		Inherits Brinofen.Common.Domain.EntityBase

		#Region "Private Members"

		''' <summary>
		''' Value-type fields such as this one are given MinValue as the fallback in the reader and
		''' dictionary constructors and in Empty, while the parameterless constructor leaves them at
		''' zero.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _entityID As Int64
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _clerkIdName As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _serviceTypeID As Int32
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _serviceType As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _qty As Int32
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _netAmount As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _grossAmount As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _registerSales As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _percentageOverTotal As Double
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _percentSales As Double
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _controlInfo As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _controlInfoCount As Double
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _controlInfoAmount As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private _indicator As String

		#End Region

		#Region "Private Shared Members"

		<DebuggerBrowsable(DebuggerBrowsableState.Never)>
		Private Shared _empty As CashierAuditReport

		#End Region

		''' <summary>
		''' Lazily built name-to-value cache behind Items. It starts as Nothing because no
		''' constructor sets it, and every setter resets it.
		''' </summary>
		Private _items As Generic.Dictionary(Of String, Object)

		#Region "Public Properties"

		Public Overridable Property EntityID() As Int64
			Get
				Return _entityID
			End Get
			Set(ByVal value As Int64)
				' _entityID is a value type, so CObj always boxes it to a non-Nothing object and
				' the null branches can never be true; the test reduces to Not
				' _entityID.Equals(value). Setting 5 when the field already holds 5 raises no
				' event and keeps the cache.
				If CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then
					_entityID = value
					' Clearing the cache makes the next Items read rebuild its dictionary. Without
					' this, Items would keep returning the values from before the change. Every
					' setter does this before it raises PropertyChanged.
					_items = Nothing
					OnPropertyChanged("EntityID")
				End If
			End Set
		End Property

		Public Overridable Property ClerkIdName() As String
			Get
				Return _clerkIdName
			End Get
			Set(ByVal value As String)
				' For strings all four cases matter: Nothing to "A" and "A" to Nothing count as
				' changes, while Nothing to Nothing and "A" to "A" do not. String.Equals is
				' ordinal and case-sensitive, so "a" replacing "A" is a change and fires the
				' event.
				If _clerkIdName Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _clerkIdName.Equals(value) OrElse value Is Nothing AndAlso _clerkIdName IsNot Nothing) Then
					_clerkIdName = value
					_items = Nothing
					OnPropertyChanged("ClerkIdName")
				End If
			End Set
		End Property

		Public Overridable Property ServiceTypeID() As Int32
			Get
				Return _serviceTypeID
			End Get
			Set(ByVal value As Int32)
				If CObj(_serviceTypeID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _serviceTypeID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_serviceTypeID) IsNot Nothing) Then
					_serviceTypeID = value
					_items = Nothing
					OnPropertyChanged("ServiceTypeID")
				End If
			End Set
		End Property

		Public Overridable Property ServiceType() As String
			Get
				Return _serviceType
			End Get
			Set(ByVal value As String)
				If _serviceType Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _serviceType.Equals(value) OrElse value Is Nothing AndAlso _serviceType IsNot Nothing) Then
					_serviceType = value
					_items = Nothing
					OnPropertyChanged("ServiceType")
				End If
			End Set
		End Property

		Public Overridable Property Qty() As Int32
			Get
				Return _qty
			End Get
			Set(ByVal value As Int32)
				If CObj(_qty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _qty.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_qty) IsNot Nothing) Then
					_qty = value
					_items = Nothing
					OnPropertyChanged("Qty")
				End If
			End Set
		End Property

		Public Overridable Property NetAmount() As Decimal
			Get
				Return _netAmount
			End Get
			Set(ByVal value As Decimal)
				' Decimal.Equals compares numeric value and ignores scale, so replacing 1.0 with
				' 1.00 is not a change: the stored scale stays as before and no event is raised.
				If CObj(_netAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _netAmount.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_netAmount) IsNot Nothing) Then
					_netAmount = value
					_items = Nothing
					OnPropertyChanged("NetAmount")
				End If
			End Set
		End Property

		Public Overridable Property GrossAmount() As Decimal
			Get
				Return _grossAmount
			End Get
			Set(ByVal value As Decimal)
				If CObj(_grossAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _grossAmount.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_grossAmount) IsNot Nothing) Then
					_grossAmount = value
					_items = Nothing
					OnPropertyChanged("GrossAmount")
				End If
			End Set
		End Property

		Public Overridable Property RegisterSales() As Decimal
			Get
				Return _registerSales
			End Get
			Set(ByVal value As Decimal)
				If CObj(_registerSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _registerSales.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_registerSales) IsNot Nothing) Then
					_registerSales = value
					_items = Nothing
					OnPropertyChanged("RegisterSales")
				End If
			End Set
		End Property

		Public Overridable Property PercentageOverTotal() As Double
			Get
				Return _percentageOverTotal
			End Get
			Set(ByVal value As Double)
				' Double.Equals treats NaN as equal to NaN, so assigning NaN to a field that
				' already holds NaN raises nothing.
				If CObj(_percentageOverTotal) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _percentageOverTotal.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_percentageOverTotal) IsNot Nothing) Then
					_percentageOverTotal = value
					_items = Nothing
					OnPropertyChanged("PercentageOverTotal")
				End If
			End Set
		End Property

		Public Overridable Property PercentSales() As Double
			Get
				Return _percentSales
			End Get
			Set(ByVal value As Double)
				If CObj(_percentSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _percentSales.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_percentSales) IsNot Nothing) Then
					_percentSales = value
					_items = Nothing
					OnPropertyChanged("PercentSales")
				End If
			End Set
		End Property

		Public Overridable Property ControlInfo() As String
			Get
				Return _controlInfo
			End Get
			Set(ByVal value As String)
				If _controlInfo Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _controlInfo.Equals(value) OrElse value Is Nothing AndAlso _controlInfo IsNot Nothing) Then
					_controlInfo = value
					_items = Nothing
					OnPropertyChanged("ControlInfo")
				End If
			End Set
		End Property

		Public Overridable Property ControlInfoCount() As Double
			Get
				Return _controlInfoCount
			End Get
			Set(ByVal value As Double)
				If CObj(_controlInfoCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _controlInfoCount.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_controlInfoCount) IsNot Nothing) Then
					_controlInfoCount = value
					_items = Nothing
					OnPropertyChanged("ControlInfoCount")
				End If
			End Set
		End Property

		Public Overridable Property ControlInfoAmount() As Decimal
			Get
				Return _controlInfoAmount
			End Get
			Set(ByVal value As Decimal)
				If CObj(_controlInfoAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _controlInfoAmount.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_controlInfoAmount) IsNot Nothing) Then
					_controlInfoAmount = value
					_items = Nothing
					OnPropertyChanged("ControlInfoAmount")
				End If
			End Set
		End Property

		Public Overridable Property Indicator() As String
			Get
				Return _indicator
			End Get
			Set(ByVal value As String)
				If _indicator Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _indicator.Equals(value) OrElse value Is Nothing AndAlso _indicator IsNot Nothing) Then
					_indicator = value
					_items = Nothing
					OnPropertyChanged("Indicator")
				End If
			End Set
		End Property

		#End Region

		#Region "Constructors"

		''' <summary>
		''' Leaves the fields at their language defaults (0 and Nothing), unlike Empty, which uses
		''' MinValue and String.Empty.
		''' </summary>
		Public Sub New()
		End Sub

		''' <summary>
		''' Writes fields without going through the setters, so building a row this way never raises
		''' PropertyChanged.
		''' </summary>
		Public Sub New(ByVal entityID As Int64, ByVal clerkIdName As String, ByVal serviceTypeID As Int32, ByVal serviceType As String, ByVal qty As Int32, ByVal netAmount As Decimal, ByVal grossAmount As Decimal, ByVal registerSales As Decimal, ByVal percentageOverTotal As Double, ByVal percentSales As Double, ByVal controlInfo As String, ByVal controlInfoCount As Double, ByVal controlInfoAmount As Decimal, ByVal indicator As String)
			_entityID = entityID
			_clerkIdName = clerkIdName
			_serviceTypeID = serviceTypeID
			_serviceType = serviceType
			_qty = qty
			_netAmount = netAmount
			_grossAmount = grossAmount
			_registerSales = registerSales
			_percentageOverTotal = percentageOverTotal
			_percentSales = percentSales
			_controlInfo = controlInfo
			_controlInfoCount = controlInfoCount
			_controlInfoAmount = controlInfoAmount
			_indicator = indicator
		End Sub

		''' <summary>
		''' Closes the reader after this one record, so this overload suits a single-row result;
		''' CashierAuditReportList uses the False overload instead.
		''' </summary>
		Public Sub New(ByVal reader As IDataReader)
			Me.New(reader, True)
		End Sub

		''' <summary>
		''' Initializes a new instance of a CashierAuditReport from a datareader.
		''' </summary>
		''' <param name="reader">An IDataReader ws returned by the Business Logic Services component.</param>
		''' <param name="closeAfterRead">Bool value indicating if the reader should be closed in the same method.</param>
		Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

			' Reads the reader's current record, so the caller must already have called Read. Here
			' missing strings fall back to Nothing, whereas the dictionary constructor falls back
			' to String.Empty for the same columns.
			_entityID = TryGetValueFromReader(reader, "EntityID", Int64.MinValue)
			_clerkIdName = TryGetValueFromReader(reader, "ClerkIdName", CType(Nothing, String))
			_serviceTypeID = TryGetValueFromReader(reader, "ServiceTypeID", Int32.MinValue)
			_serviceType = TryGetValueFromReader(reader, "ServiceType", CType(Nothing, String))
			_qty = TryGetValueFromReader(reader, "Qty", Int32.MinValue)
			_netAmount = TryGetValueFromReader(reader, "NetAmount", Decimal.MinValue)
			_grossAmount = TryGetValueFromReader(reader, "GrossAmount", Decimal.MinValue)
			_registerSales = TryGetValueFromReader(reader, "RegisterSales", Decimal.MinValue)
			_percentageOverTotal = TryGetValueFromReader(reader, "PercentageOverTotal", Double.MinValue)
			_percentSales = TryGetValueFromReader(reader, "PercentSales", Double.MinValue)
			_controlInfo = TryGetValueFromReader(reader, "ControlInfo", CType(Nothing, String))
			_controlInfoCount = TryGetValueFromReader(reader, "ControlInfoCount", Double.MinValue)
			_controlInfoAmount = TryGetValueFromReader(reader, "ControlInfoAmount", Decimal.MinValue)
			_indicator = TryGetValueFromReader(reader, "Indicator", CType(Nothing, String))

			' When False, the reader stays open and positioned, which lets a caller loop over
			' further records.
			If (closeAfterRead) Then
		    reader.Close()
		  End If
		End Sub

		''' <summary>
		''' String fallbacks here are String.Empty, so a missing ClerkIdName gives "" from a
		''' dictionary but Nothing from a reader; code comparing against Nothing will see the two
		''' paths differently. Unlike the reader constructor, this one has nothing to close.
		''' </summary>
		Public Sub New(ByVal dictionary As IDictionary)
			_entityID = TryGetValueFromDictionary(dictionary, "EntityID", Int64.MinValue)
			_clerkIdName = TryGetValueFromDictionary(dictionary, "ClerkIdName", String.Empty)
			_serviceTypeID = TryGetValueFromDictionary(dictionary, "ServiceTypeID", Int32.MinValue)
			_serviceType = TryGetValueFromDictionary(dictionary, "ServiceType", String.Empty)
			_qty = TryGetValueFromDictionary(dictionary, "Qty", Int32.MinValue)
			_netAmount = TryGetValueFromDictionary(dictionary, "NetAmount", Decimal.MinValue)
			_grossAmount = TryGetValueFromDictionary(dictionary, "GrossAmount", Decimal.MinValue)
			_registerSales = TryGetValueFromDictionary(dictionary, "RegisterSales", Decimal.MinValue)
			_percentageOverTotal = TryGetValueFromDictionary(dictionary, "PercentageOverTotal", Double.MinValue)
			_percentSales = TryGetValueFromDictionary(dictionary, "PercentSales", Double.MinValue)
			_controlInfo = TryGetValueFromDictionary(dictionary, "ControlInfo", String.Empty)
			_controlInfoCount = TryGetValueFromDictionary(dictionary, "ControlInfoCount", Double.MinValue)
			_controlInfoAmount = TryGetValueFromDictionary(dictionary, "ControlInfoAmount", Decimal.MinValue)
			_indicator = TryGetValueFromDictionary(dictionary, "Indicator", String.Empty)
		End Sub

		#End Region

		#Region "Public Functions"

		''' <summary>
		''' XmlIgnore keeps this derived dictionary out of XML serialization; it can always be
		''' rebuilt from the fields.
		''' </summary>
		<Xml.Serialization.XmlIgnore()> _
		Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
			Get
				' Keys are the property names, matching the names used by the constructors and
				' PropertyInformation. Value-type fields are boxed as they are added, so the
				' dictionary holds copies taken at build time; a setter discards it, and the next
				' read rebuilds it from the current fields.
				If _items Is Nothing Then
					_items = New Generic.Dictionary(Of String, Object)
										_items.Add("EntityID", _entityID)
										_items.Add("ClerkIdName", _clerkIdName)
										_items.Add("ServiceTypeID", _serviceTypeID)
										_items.Add("ServiceType", _serviceType)
										_items.Add("Qty", _qty)
										_items.Add("NetAmount", _netAmount)
										_items.Add("GrossAmount", _grossAmount)
										_items.Add("RegisterSales", _registerSales)
										_items.Add("PercentageOverTotal", _percentageOverTotal)
										_items.Add("PercentSales", _percentSales)
										_items.Add("ControlInfo", _controlInfo)
										_items.Add("ControlInfoCount", _controlInfoCount)
										_items.Add("ControlInfoAmount", _controlInfoAmount)
										_items.Add("Indicator", _indicator)
				End If
				Return _items
			End Get
		End Property

		#End Region

		#Region "Public Shared Properties"

		''' <summary>
		''' Built once on first access and then shared by every caller, so changes made through its
		''' setters are seen everywhere Empty is used.
		''' </summary>
		Public Shared ReadOnly Property Empty() As CashierAuditReport
			Get
				If _empty Is Nothing Then
					' Values go through the setters, so each assignment that differs from the
					' default raises PropertyChanged on the new instance. For example, Nothing to
					' String.Empty counts as a change.
					Dim instance As New CashierAuditReport
					With instance
						.EntityID = Int64.MinValue
						.ClerkIdName = String.Empty
						.ServiceTypeID = Int32.MinValue
						.ServiceType = String.Empty
						.Qty = Int32.MinValue
						.NetAmount = Decimal.MinValue
						.GrossAmount = Decimal.MinValue
						.RegisterSales = Decimal.MinValue
						.PercentageOverTotal = Double.MinValue
						.PercentSales = Double.MinValue
						.ControlInfo = String.Empty
						.ControlInfoCount = Double.MinValue
						.ControlInfoAmount = Decimal.MinValue
						.Indicator = String.Empty
					End With
					' The barrier keeps the field writes above from being reordered after
					' publishing the reference, so another thread that sees _empty sees it filled
					' in. Two threads can still both build an instance; the last assignment wins.
					Threading.Thread.MemoryBarrier()
					_empty = instance
				End If
				Return _empty
			End Get
		End Property

		#End Region

		#Region "Helper"

		''' <summary>
		'''  Method containing the meta-data about the properties.
		''' </summary>
		Public Shared Function PropertyInformation() As PropertyInfoCollection
			' A new collection is built on each call. Order follows the Add calls below.
			' GetProperty returns Nothing for a name that does not match, so renaming a property
			' without updating its string here adds Nothing to the collection.
			Dim propertyInfo As PropertyInfoCollection = New PropertyInfoCollection
			Dim type As Type = GetType(CashierAuditReport)

			propertyInfo.Add(type.GetProperty("EntityID"))
			propertyInfo.Add(type.GetProperty("ClerkIdName"))
			propertyInfo.Add(type.GetProperty("ServiceTypeID"))
			propertyInfo.Add(type.GetProperty("ServiceType"))
			propertyInfo.Add(type.GetProperty("Qty"))
			propertyInfo.Add(type.GetProperty("NetAmount"))
			propertyInfo.Add(type.GetProperty("GrossAmount"))
			propertyInfo.Add(type.GetProperty("RegisterSales"))
			propertyInfo.Add(type.GetProperty("PercentageOverTotal"))
			propertyInfo.Add(type.GetProperty("PercentSales"))
			propertyInfo.Add(type.GetProperty("ControlInfo"))
			propertyInfo.Add(type.GetProperty("ControlInfoCount"))
			propertyInfo.Add(type.GetProperty("ControlInfoAmount"))
			propertyInfo.Add(type.GetProperty("Indicator"))

			Return propertyInfo
		End Function

		''' <summary>
		'''  Returns the properties used by the reader.
		''' </summary>
		Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
			' The reader exposes exactly the same properties as PropertyInformation, in the same
			' order.
			Return PropertyInformation()
		End Function

		#End Region

	End Class

	''' <summary>
	''' Typed list of report rows that can be filled straight from a data reader and exposed again
	''' as a reader.
	''' </summary>
	<Serializable()> _
	Public Class CashierAuditReportList
		Inherits Generic.List(Of CashierAuditReport)

		#Region "Constructors"

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal collection As Generic.IEnumerable(Of CashierAuditReport))
			MyBase.New(collection)
		End Sub

		''' <summary>
		''' Closes the reader by default once all records are read.
		''' </summary>
		Public Sub New(ByVal reader As IDataReader)
			Me.New(reader, True)
		End Sub

		Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
			MyBase.New()
			' Each Read advances to the next record, and the row constructor is called with False
			' so the reader stays open for the loop. A reader with no records yields an empty
			' list.
			While (reader.Read())
		    Me.Add(New CashierAuditReport(reader, False))
		  End While

		  ' Closes only when asked and only if the reader is still open, so a reader already
		  ' closed elsewhere is left alone.
		  If (reader.IsClosed = False) Then
		    If (closeAfterRead) Then
		      reader.Close()
		    End If
		  End If
		End Sub

		#End Region

		#Region "Public Functions"

		''' <summary>
		''' Copies the rows into a new list typed as EntityBase. Adding to or removing from one list
		''' later does not affect the other, but both refer to the same row objects.
		''' </summary>
		Public Function ToBaseList() As Generic.List(Of EntityBase)
			Return New Generic.List(Of EntityBase)(Me.ToArray)
		End Function

		#End Region

		#Region "Reader"

		''' <summary>
		''' Passes the list itself together with the property metadata from
		''' ReaderPropertyInformation, so the properties the reader knows about are those listed in
		''' PropertyInformation.
		''' </summary>
		Public Function CreateReader() As MxBusinessObjectDataReader(Of CashierAuditReport)
			Return New MxBusinessObjectDataReader(Of CashierAuditReport)(Me, CashierAuditReport.ReaderPropertyInformation())
		End Function

		#End Region

	End Class

End Namespace
