' Holds one row of deposit slip data: a store number, an amount as Double, and the dollar and cent
' parts of the amount as separate text fields. Instances come from explicit arguments, a DataRow,
' the current row of an IDataReader or an IDictionary. Missing values become Double.MinValue, or
' Nothing or String.Empty depending on the source. Setters store only real changes, then clear the
' cached Items dictionary and raise a change notification. Empty supplies a shared sentinel
' instance, and PropertyInformation lists the four properties by reflection.
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Xml.Serialization

Namespace WelmeraTL
<Serializable()> _
Public Class BarcodeDepositSlipReport
  Inherits EntityBase

  #Region " Class Member Declarations "
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeNumber As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _depositAmount As Double
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _depositAmountDollarText As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _depositAmountCentText As String
  #End Region

  #Region " Public Properties "
  Public Overridable Property StoreNumber() As String
    Get
      Return _storeNumber
    End Get
    Set(ByVal Value As String)
      If (_storeNumber Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _storeNumber.Equals(Value)) OrElse (Value Is Nothing AndAlso _storeNumber IsNot Nothing) Then
        _storeNumber = Value
        _items = Nothing
        OnPropertyChanged("StoreNumber")
      End If
    End Set
  End Property
  Public Overridable Property DepositAmount() As Double
    Get
      Return _depositAmount
    End Get
    Set(ByVal Value As Double)
      ' Nothing means 0.0 for Double, so the three clauses together fire exactly when the old and
      ' new amounts differ. For example, 0.0 to 25.5 passes the first clause, and 25.5 to 0.0
      ' passes the third.
      If (_depositAmount = Nothing AndAlso Value <> Nothing) OrElse (Value <> Nothing AndAlso Not _depositAmount.Equals(Value)) OrElse (Value = Nothing AndAlso _depositAmount <> Nothing) Then
        _depositAmount = Value
        ' Clears the cached Items snapshot so the next read reflects the new amount.
        _items = Nothing
        OnPropertyChanged("DepositAmount")
      End If
    End Set
  End Property
  ''' <summary>
  ''' The dollar and cent text fields are stored independently of DepositAmount. Setting
  ''' DepositAmount does not recompute them, so the code that sets the amount must update the text
  ''' fields itself.
  ''' </summary>
  Public Overridable Property DepositAmountDollarText() As String
    Get
      Return _depositAmountDollarText
    End Get
    Set(ByVal Value As String)
      If (_depositAmountDollarText Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _depositAmountDollarText.Equals(Value)) OrElse (Value Is Nothing AndAlso _depositAmountDollarText IsNot Nothing) Then
        _depositAmountDollarText = Value
        _items = Nothing
        OnPropertyChanged("DepositAmountDollarText")
      End If
    End Set
  End Property
  Public Overridable Property DepositAmountCentText() As String
    Get
      Return _depositAmountCentText
    End Get
    Set(ByVal Value As String)
      If (_depositAmountCentText Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _depositAmountCentText.Equals(Value)) OrElse (Value Is Nothing AndAlso _depositAmountCentText IsNot Nothing) Then
        _depositAmountCentText = Value
        _items = Nothing
        OnPropertyChanged("DepositAmountCentText")
      End If
    End Set
  End Property
  #End Region

  #Region " Constructors "

  #Region " Default Constructor "
  Public Sub New()
  End Sub
  #End Region

  #Region " Overloaded Constructor "
  ''' <summary>
  ''' Assigns fields directly, so no change notifications fire and the two text fields are taken
  ''' exactly as given, without being checked against depositAmount.
  ''' </summary>
  Public Sub New(ByVal storeNumber As String, ByVal depositAmount As Double, ByVal depositAmountDollarText As String, ByVal depositAmountCentText As String)
    _storeNumber = storeNumber
    _depositAmount = depositAmount
    _depositAmountDollarText = depositAmountDollarText
    _depositAmountCentText = depositAmountCentText
  End Sub
  #End Region

  #Region " DataRow Constructor "
  ''' <summary>
  ''' String columns fall back to Nothing and the amount to Double.MinValue. These match the reader
  ''' constructor, while the dictionary constructor uses String.Empty for text.
  ''' </summary>
  Public Sub New(ByVal row As System.Data.DataRow)
    _storeNumber = DataHelper.TryGetValueFromRow(Of String)(row, "StoreNumber", Nothing)
    _depositAmount = DataHelper.TryGetValueFromRow(Of Double)(row, "DepositAmount", Double.MinValue)
    _depositAmountDollarText = DataHelper.TryGetValueFromRow(Of String)(row, "DepositAmountDollarText", Nothing)
    _depositAmountCentText = DataHelper.TryGetValueFromRow(Of String)(row, "DepositAmountCentText", Nothing)
  End Sub
  #End Region

  #Region " DataReader Constructors "
  Public Sub New(ByVal reader As IDataReader)
    Me.New(reader, True)
  End Sub
  ''' <summary>
  ''' Reads the row the reader is already positioned on. A True closeAfterRead closes the reader
  ''' after this single row.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    _storeNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
    _depositAmount = DataHelper.TryGetValueFromReader(Of Double)(reader, "DepositAmount", Double.MinValue)
    _depositAmountDollarText = DataHelper.TryGetValueFromReader(Of String)(reader, "DepositAmountDollarText", Nothing)
    _depositAmountCentText = DataHelper.TryGetValueFromReader(Of String)(reader, "DepositAmountCentText", Nothing)
    If closeAfterRead Then
      reader.Close()
    End If
  End Sub
  #End Region

  #Region " Collection Constructor "
  ''' <summary>
  ''' Text fields fall back to String.Empty here rather than Nothing, so results differ from the row
  ''' and reader constructors for the same missing column.
  ''' </summary>
  Public Sub New(ByVal dictionary As IDictionary)
    _storeNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
    _depositAmount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "DepositAmount", Double.MinValue)
    _depositAmountDollarText = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DepositAmountDollarText", String.Empty)
    _depositAmountCentText = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DepositAmountCentText", String.Empty)
  End Sub
  #End Region

  #End Region

  #Region " Public Methods "

  #Region " ReaderPropertyInformation "
  ''' <summary>
  ''' Returns a list of consumer properties that can be used to 
  ''' create the dataReader.
  ''' </summary>
  Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
    Return PropertyInformation()
  End Function
  #End Region

  #End Region

  #Region " Shared Methods "

  #Region " Empty "
  ''' <summary>
  ''' Built once, on first access, and then shared. Its four properties are set through the setters,
  ''' so each raises a change notification on that instance.
  ''' </summary>
  Public Shared ReadOnly Property Empty() As BarcodeDepositSlipReport
    Get
      If _empty Is Nothing Then
        Dim emptyInstance As New BarcodeDepositSlipReport
        With emptyInstance
          .StoreNumber = String.Empty
          .DepositAmount = Double.MinValue
          .DepositAmountDollarText = String.Empty
          .DepositAmountCentText = String.Empty
        End With
        _empty = emptyInstance
      End If
      Return _empty
    End Get
  End Property
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As BarcodeDepositSlipReport
  #End Region

  #Region " PropertyInformation "
  ''' <summary>
  ''' Returns a list of consumer properties that can be used to 
  ''' access this XML
  ''' </summary>
  Public Shared Function PropertyInformation() As PropertyInfoCollection
    ' Lists the properties in declaration order. ReaderPropertyInformation returns this same list
    ' for BarcodeDepositSlipReportList.CreateReader.
    Dim retList As New PropertyInfoCollection
    Dim t As System.Type = GetType(BarcodeDepositSlipReport)
    retList.Add(t.GetProperty("StoreNumber"))
    retList.Add(t.GetProperty("DepositAmount"))
    retList.Add(t.GetProperty("DepositAmountDollarText"))
    retList.Add(t.GetProperty("DepositAmountCentText"))
    Return retList
  End Function
  #End Region

  #End Region

  #Region " Overridden Methods "

  #Region " Items "

  ''' <summary>
  ''' Cached name/value snapshot, reset to Nothing by every setter so it is rebuilt on the next
  ''' Items read.
  ''' </summary>
  Private _items As Dictionary(Of String, Object)
  ''' <summary>
  ''' Returns a list of name value pairs representing this object
  ''' </summary>
  <XmlIgnore()>
  Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
    Get
      ' DepositAmount is boxed at build time, so the snapshot stays fixed until a setter clears
      ' it.
      If _items Is Nothing Then
        _items = New Dictionary(Of String, Object)
        _items.Add("StoreNumber", _storeNumber)
        _items.Add("DepositAmount", _depositAmount)
        _items.Add("DepositAmountDollarText", _depositAmountDollarText)
        _items.Add("DepositAmountCentText", _depositAmountCentText)
      End If
      Return _items
    End Get
  End Property
  #End Region

  #End Region

End Class
End Namespace
