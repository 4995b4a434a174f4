Imports System
Imports System.Data
Imports System.Web.Profile
Imports RENVATEC.Utilities

''' <summary>
''' Represents a single period within a fiscal year.
''' </summary>
''' <remarks>
''' This is a DTO object, does not relate to a database entity
''' </remarks>
<Serializable()> _
Public Class MxPeriod
  Inherits MxBusinessObject

#Region " Constructors "
  ''' <summary>
  ''' Constructor
  ''' </summary>
  ''' <param name="period">Period object to take data from</param>
  ''' <remarks>
  ''' This object used to be Company Business Object property
  ''' This object is returned from Company Business Object methods
  ''' so this has to be treated as a business object
  ''' </remarks>
  Public Sub New(ByVal period As Period)
    ' A Nothing period leaves every field at its type default: PeriodNo is 0, not the
    ' Integer.MinValue used by Empty and the loading constructors.
    If (period Is Nothing) Then
      Exit Sub
    End If

    ' Assigned through the setters, which also clear _items.
    With period
      StartDate = .iPeriodBegin_dt
      EndDate = .iPeriodEnd_dt
      PeriodName = .sPeriod_nam
      PeriodNo = .PeriodNo
      FiscalYear = .sFiscalYear

    End With

  End Sub

  ''' <summary>
  ''' Simple default constructor.
  ''' </summary>
  Public Sub New()
    ' empty
  End Sub

  ''' <summary>
  ''' Explicit value constructor.
  ''' </summary>
  Public Sub New(ByVal fiscalYear As String, ByVal periodNo As Integer, ByVal startDate As Date, ByVal endDate As Date, ByVal periodName As String)
    ' Fields are written directly. No Items snapshot exists yet.
    Me._fiscalYear = fiscalYear
    Me._periodNo = periodNo
    Me._startDate = startDate
    Me._endDate = endDate
    Me._periodName = periodName
  End Sub

  ''' <summary>
  ''' Datarow Constructor.
  ''' </summary>
  ''' <param name="row"></param>
  Public Sub New(ByVal row As DataRow)
    ' Text fields fall back to Nothing here and in the reader constructor, but to String.Empty
    ' in the dictionary constructor and in Empty.
    Me._fiscalYear = MxDataUtility.TryGetValueFromRow(Of String)(row, "FiscalYear", Nothing)
    Me._periodNo = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "PeriodNo", Integer.MinValue)
    Me._startDate = MxDataUtility.TryGetValueFromRow(Of Date)(row, "StartDate", MxConstants.DATETIME_NULL)
    Me._endDate = MxDataUtility.TryGetValueFromRow(Of Date)(row, "EndDate", MxConstants.DATETIME_NULL)
    Me._periodName = MxDataUtility.TryGetValueFromRow(Of String)(row, "PeriodName", Nothing)
  End Sub

  ''' <summary>
  ''' Datareader Constructor.
  ''' </summary>
  ''' <param name="reader"></param>
  ''' <param name="closeAfterRead"></param>
  Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
    ' The reader must already be positioned on a row.
    Me._fiscalYear = MxDataUtility.TryGetValueFromReader(Of String)(reader, "FiscalYear", Nothing)
    Me._periodNo = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "PeriodNo", Integer.MinValue)
    Me._startDate = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "StartDate", MxConstants.DATETIME_NULL)
    Me._endDate = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "EndDate", MxConstants.DATETIME_NULL)
    Me._periodName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "PeriodName", Nothing)

    ' Closing is the default. Pass False when more rows are read from the same reader.
    If closeAfterRead Then
      reader.Close()
    End If
  End Sub

  ''' <summary>
  ''' Dictionary Constructor.
  ''' </summary>
  ''' <param name="dictionary"></param>
  Public Sub New(ByVal dictionary As IDictionary)
    ' Text defaults here are String.Empty, so a missing FiscalYear differs from the Nothing that
    ' the row and reader constructors give.
    Me._fiscalYear = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "FiscalYear", String.Empty)
    Me._periodNo = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "PeriodNo", Integer.MinValue)
    Me._startDate = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "StartDate", MxConstants.DATETIME_NULL)
    Me._endDate = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "EndDate", MxConstants.DATETIME_NULL)
    Me._periodName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "PeriodName", String.Empty)
  End Sub
#End Region

#Region " Properties "

  ''' <summary>
  ''' Each setter clears the Items snapshot so that it is rebuilt from current values.
  ''' </summary>
  Public Property FiscalYear() As String
    Get
      Return _fiscalYear
    End Get
    Set(ByVal value As String)
      _fiscalYear = value
      _items = Nothing
    End Set
  End Property

  Public Property PeriodNo() As Integer
    Get
      Return _periodNo
    End Get
    Set(ByVal value As Integer)
      _periodNo = value
      _items = Nothing
    End Set
  End Property

  Public Property StartDate() As Date
    Get
      Return _startDate
    End Get
    Set(ByVal value As Date)
      _startDate = value
      _items = Nothing
    End Set
  End Property

  Public Property EndDate() As Date
    Get
      Return _endDate
    End Get
    Set(ByVal value As Date)
      _endDate = value
      _items = Nothing
    End Set
  End Property

  Public Property PeriodName() As String
    Get
      Return _periodName
    End Get
    Set(ByVal value As String)
      _periodName = value
      _items = Nothing
    End Set
  End Property

#End Region

#Region " Routines "


  ''' <summary>
  ''' Items Collection.
  ''' </summary>
  ''' <remarks>
  ''' Used to initialize this object off a Reader.
  ''' </remarks>
  Private _items As Dictionary(Of String, Object)
  ''' <summary>
  ''' Derived from the fields and cached until a setter clears it. It is kept out of XML
  ''' serialization.
  ''' </summary>
  <Xml.Serialization.XmlIgnore()> _
  Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
    Get
      If _items Is Nothing Then
        _items = New Dictionary(Of String, Object)
        _items.Add("FiscalYear", Me._fiscalYear)
        _items.Add("PeriodNo", Me._periodNo)
        _items.Add("StartDate", Me._startDate)
        _items.Add("EndDate", Me._endDate)
        _items.Add("PeriodName", Me._periodName)
      End If
      Return _items
    End Get
  End Property

  ''' <summary>
  ''' Empty Instance of the object.
  ''' </summary>
  Public Shared ReadOnly Property Empty() As MxPeriod
    Get
      ' One shared instance for all callers, so changing it changes Empty everywhere.
      If _empty Is Nothing Then
        Dim emptyInstance As New MxPeriod
        With emptyInstance
          .FiscalYear = String.Empty
          .PeriodNo = Integer.MinValue
          .StartDate = MxConstants.DATETIME_NULL
          .EndDate = MxConstants.DATETIME_NULL
          .PeriodName = String.Empty
        End With
        _empty = emptyInstance
      End If
      Return _empty
    End Get
  End Property
#End Region

#Region "        Property Changed"

  ''' <summary>
  ''' Creates a Property Info Collection.
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks>
  ''' This can be used to easily define Graphs, in order to limit the
  ''' amount of properties being serialized.
  ''' </remarks>
  Public Shared Function PropertyInformation() As PropertyInfoCollection
    ' Looked up by name. A renamed property adds a Nothing entry instead of failing to compile.
    Dim theCollection As New PropertyInfoCollection

    With GetType(MxPeriod)
      theCollection.Add(.GetProperty("FiscalYear"))
      theCollection.Add(.GetProperty("PeriodNo"))
      theCollection.Add(.GetProperty("StartDate"))
      theCollection.Add(.GetProperty("EndDate"))
      theCollection.Add(.GetProperty("PeriodName"))
    End With

    Return theCollection
  End Function

#End Region

#Region " Private members "

  ''' <summary>
  ''' Unlike the list item classes, this holds only the five period values: no Guid key, state or
  ''' handlers.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _fiscalYear As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _periodNo As Integer
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _startDate As Date
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _endDate As Date
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _periodName As String

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private Shared _empty As MxPeriod


#End Region

End Class
