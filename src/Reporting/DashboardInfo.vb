' Defines report row types that carry column values between data readers, dictionaries and
' reflection-driven readers, plus typed lists of those rows. Each row type can be filled from the
' current row of an IDataReader, from an IDictionary or from explicit values. Each caches a
' name-to-value Items dictionary that its setters clear, so the next read rebuilds it. The list
' classes call Read themselves and build one row object per record, passing False so only the list
' decides when the reader closes. CreateReader goes the other way, exposing a list as a reader
' over the properties named by ReaderPropertyInformation.
Namespace Reporting

  <Serializable()> _
  Public Class WidgetTemplateList
    Inherits System.Collections.Generic.List(Of WidgetTemplate)

    Public Sub New()
    End Sub
    ''' <summary>
    ''' Reads every remaining row. Each WidgetTemplate is built with closeAfterRead False so it only
    ''' consumes the current record, and the reader is closed here once at the end. With
    ''' closeAfterRead False the caller keeps ownership and must close the reader itself.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
      Try
        While reader.Read()
          Me.Add(New WidgetTemplate(reader, False))
        End While
      Finally
        ' The Finally block also runs when a row constructor throws, so the reader is closed
        ' before the exception reaches the caller. The IsClosed check skips a reader that is
        ' already closed.
        If Not reader.IsClosed Then
          If closeAfterRead Then reader.Close()
        End If
      End Try
    End Sub

    ''' <summary>
    ''' Returns a new list holding the same element references. Adding to or removing from this list
    ''' afterwards does not change the returned one.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
      Dim boList As New List(Of MxBusinessObject)
      boList.AddRange(Me.ToArray())
      Return boList
    End Function


    ''' <summary>
    ''' Wraps this list so code that consumes a data reader can read it, exposing the WidgetTemplate
    ''' properties listed by ReaderPropertyInformation.
    ''' </summary>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of WidgetTemplate)
      Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of WidgetTemplate)(Me, WidgetTemplate.ReaderPropertyInformation())
    End Function


  End Class

  ''' <summary>
  ''' Holds an Id and Description pair. Int32.MinValue is the Id used by the reader fallback, the
  ''' dictionary fallback and the Empty instance.
  ''' </summary>
  <Serializable()> _
  Public Class DashboardInfo
    Inherits MxBusinessObject

    ' Private Declarations
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _id As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    ''' <summary>
    ''' Cache behind Items, where Nothing means it must be rebuilt. Both setters reset it, while the
    ''' constructors write the backing fields directly and leave it Nothing.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

    ''' <summary>
    ''' Gets or Sets the Id of this DashboardInfo object instance.
    ''' </summary>
    Public Overridable Property Id() As Int32
      Get
        Return _id
      End Get
      Set(ByVal value As Int32)
        _id = value

        ' Without this reset, Items would keep returning the Id captured when the dictionary was
        ' first built.
        _items = Nothing
      End Set
    End Property

    ''' <summary>
    ''' Gets or Sets the Description of this DashboardInfo object instance.
    ''' </summary>
    Public Overridable Property Description() As String
      Get
        Return _description
      End Get
      Set(ByVal value As String)
        _description = value

        ' Same cache reset as Id. Any new property needs this line too, or Items goes stale.
        _items = Nothing
      End Set
    End Property

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Instantiates a populated instance of type DashboardInfo.
    ''' </summary>
    Public Sub New(ByVal id As Int32, ByVal description As String)
      ' Writes the fields directly instead of going through the properties. The cache is still
      ' Nothing at this point, so no reset is needed.
      Me._id = id
      Me._description = description
    End Sub

    ''' <summary>
    ''' Instantiates a populated instance of type DashboardInfo.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
      ' Reads the reader's current row without calling Read, so the caller must already have
      ' advanced it. Int32.MinValue is the fallback passed for Id. Description falls back to
      ' Nothing here but to String.Empty in the dictionary constructor, so the two paths can give
      ' different values for the same missing data.
      _id = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "Id", Int32.MinValue)
      _description = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "Description", CType(Nothing, String))

      ' With the default True, the reader is closed after this single row. Pass False when more
      ' rows follow, as the list classes do.
      If (closeAfterRead = True) Then reader.Close()
    End Sub

    ''' <summary>
    ''' Instantiates a populated instance of type DashboardInfo.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
      ' The keys are the property names, the same ones Items writes.
      _id = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "Id", Int32.MinValue)
      _description = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
    End Sub

    ''' <summary>
    ''' Built on first access from the current field values and reused until a setter clears it. The
    ''' cached object itself is returned, so changes a caller makes to it are seen by later callers
    ''' until the next setter call. XmlIgnore keeps this derived view out of XML serialization.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
      Get
        If Me._items Is Nothing Then
          Me._items = New System.Collections.Generic.Dictionary(Of String, Object)
          Me._items.Add("Id", Me._id)
          Me._items.Add("Description", Me._description)
        End If

        Return Me._items
      End Get
    End Property

    ''' <summary>
    ''' Built once on first use and kept in _empty. Every later call returns that same instance, so
    ''' a property set on it is seen by every other user of Empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As DashboardInfo
      Get
        If _empty Is Nothing Then
          Dim emptyInstance As New DashboardInfo()
          With emptyInstance
            .Id = Int32.MinValue
            .Description = String.Empty
          End With
          _empty = emptyInstance
        End If

        Return _empty
      End Get
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As DashboardInfo

    ''' <summary>
    ''' Looks up the public properties by name through reflection, building a new collection on each
    ''' call. GetProperty returns Nothing for a name that no longer exists, so renaming a property
    ''' means updating these strings.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
      Dim propInfoCollection As New RENVATEC.Utilities.PropertyInfoCollection()
      With GetType(DashboardInfo)
        propInfoCollection.Add(.GetProperty("Id"))
        propInfoCollection.Add(.GetProperty("Description"))
      End With

      Return propInfoCollection
    End Function
    ''' <summary>
    ''' Returns the same property set as PropertyInformation. The list types pass this to their data
    ''' reader in CreateReader.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
      Return PropertyInformation()
    End Function

  End Class

  ''' <summary>
  ''' Pairs a Class string with a SerialisedData string. String.Empty is the value used for both by
  ''' the dictionary constructor fallback and by Empty.
  ''' </summary>
  <Serializable()> _
  Public Class SerialisedReportProvider
    Inherits MxBusinessObject

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Instantiates a populated instance of type SerialisedReportProvider.
    ''' </summary>
    Public Sub New(ByVal [class] As String, ByVal serialisedData As String)
      ' The brackets escape the VB keyword. Both values are stored exactly as given, Nothing
      ' included.
      Me._class = [class]
      Me._serialisedData = serialisedData
    End Sub

    ''' <summary>
    ''' Instantiates a populated instance of type SerialisedReportProvider.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
      ' String.Empty is the fallback passed for both keys. Unlike the other types here, there is
      ' no reader constructor.
      _class = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "Class", String.Empty)
      _serialisedData = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "SerialisedData", String.Empty)
    End Sub

    ' Private Declarations
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _class As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _serialisedData As String
    ''' <summary>
    ''' Cache behind Items; Nothing forces a rebuild on the next read.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

    '''<summary>
    ''' Gets or Sets the Class of this SerialisedReportProvider object instance.
    ''' </summary>
    Public Overridable Property [Class]() As String
      Get
        Return _class
      End Get
      Set(ByVal value As String)
        _class = value

        ' Without this reset, Items would keep returning the earlier Class value.
        _items = Nothing
      End Set
    End Property

    '''<summary>
    ''' Gets or Sets the SerialisedData of this SerialisedReportProvider object instance.
    ''' </summary>
    Public Overridable Property SerialisedData() As String
      Get
        Return _serialisedData
      End Get
      Set(ByVal value As String)
        _serialisedData = value

        _items = Nothing
      End Set
    End Property


    ''' <summary>
    ''' The keys Class and SerialisedData are the same names PropertyInformation and the dictionary
    ''' constructor use.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
      Get
        If Me._items Is Nothing Then
          Me._items = New System.Collections.Generic.Dictionary(Of String, Object)
          Me._items.Add("Class", Me._class)
          Me._items.Add("SerialisedData", Me._serialisedData)
        End If

        Return Me._items
      End Get
    End Property

    ''' <summary>
    ''' One shared instance built on first access, with both strings set to String.Empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As SerialisedReportProvider
      Get
        If _empty Is Nothing Then
          Dim emptyInstance As New SerialisedReportProvider()
          With emptyInstance
            .[Class] = String.Empty
            .SerialisedData = String.Empty
          End With
          _empty = emptyInstance
        End If

        Return _empty
      End Get
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As SerialisedReportProvider

    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
      Dim propInfoCollection As New RENVATEC.Utilities.PropertyInfoCollection()
      With GetType(SerialisedReportProvider)
        ' The [Class] property's metadata name is Class, without brackets, so this lookup finds
        ' it.
        propInfoCollection.Add(.GetProperty("Class"))
        propInfoCollection.Add(.GetProperty("SerialisedData"))
      End With

      Return propInfoCollection
    End Function
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
      Return PropertyInformation()
    End Function

  End Class

  ''' <summary>
  ''' Carries four values per record: two strings, a transaction date and a decimal amount.
  ''' </summary>
  <Serializable()> _
  Public Class SpeedOfService
    Inherits MxBusinessObject

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Instantiates a populated instance of type SpeedOfService.
    ''' </summary>
    Public Sub New(ByVal controlInfo As String, ByVal controlInfoSystemCode As String, ByVal transactionDate As DateTime, ByVal controlInfoAmount As Decimal)
      Me._controlInfo = controlInfo
      Me._controlInfoSystemCode = controlInfoSystemCode
      Me._transactionDate = transactionDate
      Me._controlInfoAmount = controlInfoAmount
    End Sub

    ''' <summary>
    ''' Instantiates a populated instance of type SpeedOfService.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
      ' Reads the current row without advancing it. The fallbacks are Nothing for the strings,
      ' MxConstants.DATETIME_NULL for the date and Decimal.MinValue for the amount, so consumers
      ' should check for these values before treating the date or amount as real.
      _controlInfo = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "ControlInfo", CType(Nothing, String))
      _controlInfoSystemCode = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "ControlInfoSystemCode", CType(Nothing, String))
      _transactionDate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "TransactionDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
      _controlInfoAmount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "ControlInfoAmount", Decimal.MinValue)

      ' The default closes the reader after one row; SpeedOfServiceList passes False.
      If (closeAfterRead = True) Then reader.Close()
    End Sub

    ''' <summary>
    ''' Instantiates a populated instance of type SpeedOfService.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
      ' The strings fall back to String.Empty here, but to Nothing in the reader constructor. The
      ' date and amount use the same fallbacks as the reader path.
      _controlInfo = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "ControlInfo", String.Empty)
      _controlInfoSystemCode = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "ControlInfoSystemCode", String.Empty)
      _transactionDate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "TransactionDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
      _controlInfoAmount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "ControlInfoAmount", Decimal.MinValue)
    End Sub

    ' Private Declarations
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _controlInfo As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _controlInfoSystemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _controlInfoAmount As Decimal
    ''' <summary>
    ''' Cache behind Items, reset by each of the four setters.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

    ''' <summary>
    ''' Gets or Sets the ControlInfo of this SpeedOfService object instance.
    ''' </summary>
    Public Overridable Property ControlInfo() As String
      Get
        Return _controlInfo
      End Get
      Set(ByVal value As String)
        _controlInfo = value

        ' Reset Private Items Collection
        _items = Nothing
      End Set
    End Property

    ''' <summary>
    ''' Gets or Sets the ControlInfoSystemCode of this SpeedOfService object instance.
    ''' </summary>
    Public Overridable Property ControlInfoSystemCode() As String
      Get
        Return _controlInfoSystemCode
      End Get
      Set(ByVal value As String)
        _controlInfoSystemCode = value

        ' Reset Private Items Collection
        _items = Nothing
      End Set
    End Property

    ''' <summary>
    ''' Gets or Sets the TransactionDate of this SpeedOfService object instance.
    ''' </summary>
    Public Overridable Property TransactionDate() As DateTime
      Get
        Return _transactionDate
      End Get
      Set(ByVal value As DateTime)
        _transactionDate = value

        ' Reset Private Items Collection
        _items = Nothing
      End Set
    End Property

    ''' <summary>
    ''' Gets or Sets the ControlInfoAmount of this SpeedOfService object instance.
    ''' </summary>
    Public Overridable Property ControlInfoAmount() As Decimal
      Get
        Return _controlInfoAmount
      End Get
      Set(ByVal value As Decimal)
        _controlInfoAmount = value

        ' Reset Private Items Collection
        _items = Nothing
      End Set
    End Property


    ''' <summary>
    ''' Gets an System.Collections.Generic.Dictionary(Of String, Object) representation of the SpeedOfService object instance.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
      Get
        ' The date and amount are boxed when the dictionary is built. Later setter calls clear the
        ' cache rather than updating these entries.
        If Me._items Is Nothing Then
          Me._items = New System.Collections.Generic.Dictionary(Of String, Object)
          Me._items.Add("ControlInfo", Me._controlInfo)
          Me._items.Add("ControlInfoSystemCode", Me._controlInfoSystemCode)
          Me._items.Add("TransactionDate", Me._transactionDate)
          Me._items.Add("ControlInfoAmount", Me._controlInfoAmount)
        End If

        Return Me._items
      End Get
    End Property

    ''' <summary>
    ''' Uses the same date and amount fallbacks as the reader and dictionary constructors, so Empty
    ''' holds the values those paths use for missing data.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As SpeedOfService
      Get
        If _empty Is Nothing Then
          Dim emptyInstance As New SpeedOfService()
          With emptyInstance
            .ControlInfo = String.Empty
            .ControlInfoSystemCode = String.Empty
            .TransactionDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
            .ControlInfoAmount = Decimal.MinValue
          End With
          _empty = emptyInstance
        End If

        Return _empty
      End Get
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As SpeedOfService

    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
      Dim propInfoCollection As New RENVATEC.Utilities.PropertyInfoCollection()
      With GetType(SpeedOfService)
        propInfoCollection.Add(.GetProperty("ControlInfo"))
        propInfoCollection.Add(.GetProperty("ControlInfoSystemCode"))
        propInfoCollection.Add(.GetProperty("TransactionDate"))
        propInfoCollection.Add(.GetProperty("ControlInfoAmount"))
      End With

      Return propInfoCollection
    End Function
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
      Return PropertyInformation()
    End Function
  End Class

  ''' <summary>
  ''' Uses the same read loop as WidgetTemplateList. It builds one SpeedOfService per remaining row
  ''' and closes the reader once in Finally when closeAfterRead is True.
  ''' </summary>
  <Serializable()> _
  Public Class SpeedOfServiceList
    Inherits System.Collections.Generic.List(Of SpeedOfService)

    Public Sub New()
    End Sub
    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
      Try
        While reader.Read()
          Me.Add(New SpeedOfService(reader, False))
        End While
      Finally
        If Not reader.IsClosed Then
          If closeAfterRead Then reader.Close()
        End If
      End Try
    End Sub

    ''' <summary>
    ''' A new list holding the same SpeedOfService references, typed as MxBusinessObject.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
      Dim boList As New List(Of MxBusinessObject)
      boList.AddRange(Me.ToArray())
      Return boList
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of SpeedOfService)
      Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of SpeedOfService)(Me, SpeedOfService.ReaderPropertyInformation())
    End Function

  End Class

  ''' <summary>
  ''' Unlike the types above, it derives from EntityBase and its setters call OnPropertyChanged, but
  ''' only when the value actually changes.
  ''' </summary>
  <Serializable()> _
  Public Class CashierAdjustmentSummaryReport
    Inherits Brinofen.Common.Domain.EntityBase

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Instantiates a populated instance of type CashierAdjustmentSummaryReport.
    ''' </summary>
    Public Sub New(cashDepositDate As DateTime, cashierName As String, auditField As String, oldValue As String, newValue As String, userName As String, auditDetails As String, eventEntityLocalDateTime As DateTime)
      Me._cashDepositDate = cashDepositDate
      Me._cashierName = cashierName
      Me._auditField = auditField
      Me._oldValue = oldValue
      Me._newValue = newValue
      Me._userName = userName
      Me._auditDetails = auditDetails
      Me._eventEntityLocalDateTime = eventEntityLocalDateTime
    End Sub

    ''' <summary>
    ''' Chains with closeAfterRead True, so this overload closes the reader after one row.
    ''' </summary>
    Public Sub New(reader As System.Data.IDataReader)
      Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Instantiates a populated instance of type CashierAdjustmentSummaryReport.
    ''' </summary>
    Public Sub New(reader As System.Data.IDataReader, closeAfterRead As Boolean)

      ' Reads the current row through DataHelper. The fallbacks are DATETIME_NULL for the dates
      ' and Nothing for the strings.
      _cashDepositDate = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "CashDepositDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)

      _cashierName = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "CashierName", CType(Nothing, String))

      _auditField = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "AuditField", CType(Nothing, String))

      _oldValue = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "OldValue", CType(Nothing, String))

      _newValue = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "NewValue", CType(Nothing, String))

      _userName = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "UserName", CType(Nothing, String))

      _auditDetails = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "AuditDetails", CType(Nothing, String))

      _eventEntityLocalDateTime = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "EventEntityLocalDateTime", RENVATEC.Utilities.MxConstants.DATETIME_NULL)

      If (closeAfterRead = True) Then reader.Close()
    End Sub

    ''' <summary>
    ''' Instantiates a populated instance of type CashierAdjustmentSummaryReport.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
      ' The strings fall back to String.Empty here, not Nothing as in the reader constructor.
      _cashDepositDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "CashDepositDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)

      _cashierName = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "CashierName", String.Empty)

      _auditField = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "AuditField", String.Empty)

      _oldValue = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "OldValue", String.Empty)

      _newValue = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "NewValue", String.Empty)

      _userName = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "UserName", String.Empty)

      _auditDetails = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "AuditDetails", String.Empty)

      _eventEntityLocalDateTime = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "EventEntityLocalDateTime", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
    End Sub

    ' Private Declarations
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _cashDepositDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _cashierName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _auditField As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _oldValue As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _newValue As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _userName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _auditDetails As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _eventEntityLocalDateTime As DateTime
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

    ''' <summary>
    ''' Runs CDec on OldValue at every access, so the result always follows the current string. For
    ''' example, "12.50" gives 12.50. A string that is not numeric raises InvalidCastException.
    ''' </summary>
    Public ReadOnly Property OldAmount() As Decimal
      Get
        Return CDec(OldValue)
      End Get
    End Property

    ''' <summary>
    ''' Applies the same conversion to NewValue, which is not listed in PropertyInformation.
    ''' </summary>
    Public ReadOnly Property NewAmount() As Decimal
      Get
        Return CDec(NewValue)
      End Get
    End Property

    ''' <summary>
    ''' Gets or Sets the CashDepositDate of this CashierAdjustmentSummaryReport object instance.
    ''' </summary>
    Public Overridable Property CashDepositDate() As DateTime
      Get
        Return _cashDepositDate
      End Get
      Set(ByVal value As DateTime)
        ' A boxed DateTime is never Nothing, so every CObj(...) Is Nothing test here is False and
        ' the condition reduces to Not _cashDepositDate.Equals(value). DateTime.Equals compares
        ' ticks only, so assigning the same instant, even with a different Kind, raises no event.
        If CObj(_cashDepositDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _cashDepositDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_cashDepositDate) IsNot Nothing) Then
          _cashDepositDate = value

          ' Items is cleared before the event is raised, so a handler that reads Items in response
          ' sees the new value.

          ' Reset Private Items Collection
          _items = Nothing
          OnPropertyChanged("CashDepositDate")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Gets or Sets the CashierName of this CashierAdjustmentSummaryReport object instance.
    ''' </summary>
    Public Overridable Property CashierName() As String
      Get
        Return _cashierName
      End Get
      Set(ByVal value As String)
        ' AndAlso binds tighter than OrElse. The test is True for Nothing to a string, for one
        ' string to a different one, and for a string to Nothing. It is False when both are
        ' Nothing or Equals matches. String.Equals is ordinal and case-sensitive, so "smith" to
        ' "Smith" counts as a change.
        If _cashierName Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _cashierName.Equals(value)) OrElse (value Is Nothing AndAlso _cashierName IsNot Nothing) Then
          _cashierName = value


          ' Reset Private Items Collection
          _items = Nothing
          OnPropertyChanged("CashierName")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Gets or Sets the AuditField of this CashierAdjustmentSummaryReport object instance.
    ''' </summary>
    Public Overridable Property AuditField() As String
      Get
        Return _auditField
      End Get
      Set(ByVal value As String)
        ' Uses the same change test as CashierName; only a real change clears Items and raises the
        ' event.
        If _auditField Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _auditField.Equals(value)) OrElse (value Is Nothing AndAlso _auditField IsNot Nothing) Then
          _auditField = value


          ' Reset Private Items Collection
          _items = Nothing
          OnPropertyChanged("AuditField")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Gets or Sets the OldValue of this CashierAdjustmentSummaryReport object instance.
    ''' </summary>
    Public Overridable Property OldValue() As String
      Get
        Return _oldValue
      End Get
      Set(ByVal value As String)
        If _oldValue Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _oldValue.Equals(value)) OrElse (value Is Nothing AndAlso _oldValue IsNot Nothing) Then
          _oldValue = value


          ' Reset Private Items Collection
          _items = Nothing
          OnPropertyChanged("OldValue")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Gets or Sets the NewValue of this CashierAdjustmentSummaryReport object instance.
    ''' </summary>
    Public Overridable Property NewValue() As String
      Get
        Return _newValue
      End Get
      Set(ByVal value As String)
        If _newValue Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _newValue.Equals(value)) OrElse (value Is Nothing AndAlso _newValue IsNot Nothing) Then
          _newValue = value


          ' Reset Private Items Collection
          _items = Nothing
          OnPropertyChanged("NewValue")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Gets or Sets the UserName of this CashierAdjustmentSummaryReport object instance.
    ''' </summary>
    Public Overridable Property UserName() As String
      Get
        Return _userName
      End Get
      Set(ByVal value As String)
        If _userName Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _userName.Equals(value)) OrElse (value Is Nothing AndAlso _userName IsNot Nothing) Then
          _userName = value


          ' Reset Private Items Collection
          _items = Nothing
          OnPropertyChanged("UserName")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Gets or Sets the AuditDetails of this CashierAdjustmentSummaryReport object instance.
    ''' </summary>
    Public Overridable Property AuditDetails() As String
      Get
        Return _auditDetails
      End Get
      Set(ByVal value As String)
        If _auditDetails Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _auditDetails.Equals(value)) OrElse (value Is Nothing AndAlso _auditDetails IsNot Nothing) Then
          _auditDetails = value


          ' Reset Private Items Collection
          _items = Nothing
          OnPropertyChanged("AuditDetails")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Gets or Sets the EventEntityLocalDateTime of this CashierAdjustmentSummaryReport object instance.
    ''' </summary>
    Public Overridable Property EventEntityLocalDateTime() As DateTime
      Get
        Return _eventEntityLocalDateTime
      End Get
      Set(ByVal value As DateTime)
        ' As with CashDepositDate, the Nothing checks on a boxed DateTime are always False,
        ' leaving only the Equals comparison.
        If CObj(_eventEntityLocalDateTime) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _eventEntityLocalDateTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_eventEntityLocalDateTime) IsNot Nothing) Then
          _eventEntityLocalDateTime = value


          ' Reset Private Items Collection
          _items = Nothing
          OnPropertyChanged("EventEntityLocalDateTime")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Holds eight entries keyed by property name. The cache is cleared only by setters that detect
    ''' a change, so assigning an equal value keeps the existing dictionary.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
      Get
        If Me._items Is Nothing Then
          Me._items = New System.Collections.Generic.Dictionary(Of String, Object)
          Me._items.Add("CashDepositDate", Me._cashDepositDate)
          Me._items.Add("CashierName", Me._cashierName)
          Me._items.Add("AuditField", Me._auditField)
          Me._items.Add("OldValue", Me._oldValue)
          Me._items.Add("NewValue", Me._newValue)
          Me._items.Add("UserName", Me._userName)
          Me._items.Add("AuditDetails", Me._auditDetails)
          Me._items.Add("EventEntityLocalDateTime", Me._eventEntityLocalDateTime)
        End If

        Return Me._items
      End Get
    End Property

    ''' <summary>
    ''' Filled through the setters. On the fresh instance, each string going from Nothing to
    ''' String.Empty raises OnPropertyChanged and clears Items. Each date raises only if
    ''' DATETIME_NULL differs from the default DateTime.
    ''' </summary>
    Public Shared ReadOnly Property Empty As CashierAdjustmentSummaryReport
      Get
        If _empty Is Nothing Then
          Dim emptyInstance As New CashierAdjustmentSummaryReport()
          With emptyInstance
            .CashDepositDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
            .CashierName = String.Empty
            .AuditField = String.Empty
            .OldValue = String.Empty
            .NewValue = String.Empty
            .UserName = String.Empty
            .AuditDetails = String.Empty
            .EventEntityLocalDateTime = RENVATEC.Utilities.MxConstants.DATETIME_NULL
          End With
          _empty = emptyInstance
        End If

        Return _empty
      End Get
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As CashierAdjustmentSummaryReport

    ''' <summary>
    ''' OldAmount and NewAmount are not listed, so a reader built from this set does not expose
    ''' them.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
      Dim propInfoCollection As New RENVATEC.Utilities.PropertyInfoCollection()
      With GetType(CashierAdjustmentSummaryReport)
        propInfoCollection.Add(.GetProperty("CashDepositDate"))
        propInfoCollection.Add(.GetProperty("CashierName"))
        propInfoCollection.Add(.GetProperty("AuditField"))
        propInfoCollection.Add(.GetProperty("OldValue"))
        propInfoCollection.Add(.GetProperty("NewValue"))
        propInfoCollection.Add(.GetProperty("UserName"))
        propInfoCollection.Add(.GetProperty("AuditDetails"))
        propInfoCollection.Add(.GetProperty("EventEntityLocalDateTime"))
      End With

      Return propInfoCollection
    End Function
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
      Return PropertyInformation()
    End Function
  End Class
End Namespace
