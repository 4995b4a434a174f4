' Holds one trading date's wage and hours figures as a business object: Management, Kitchen,
' Driver and Franchisee values, TotalWages, TotalHours and AverageHourlyRate. A list type fills
' such objects from a data reader or data table. No figure is computed from the others; each total
' and the rate are stored exactly as supplied by the caller or the data source. Objects are built
' from direct values or from a DataRow, IDataReader or IDictionary keyed by the property names,
' and every setter clears the cached Items dictionary. The list can be read back through
' MxBusinessObjectDataReader using the eight-property set from ReaderPropertyInformation.
Namespace ElvoLio
''' <summary>
''' Because the class is Serializable, the cached _items dictionary is a field like the others and
''' travels with the object in binary serialization. The XmlIgnore on Items keeps it out of XML
''' serialization.
''' </summary>
<Serializable()> _
Public Class ReportWeeklyActivityds9
    Inherits MxBusinessObject
#Region "Constructors"

    ''' <summary>
    ''' Leaves every Decimal field at 0 and TradingDate at Nothing; Empty sets TradingDate to
    ''' String.Empty instead.
    ''' </summary>
    Public Sub New()
        'Do nothing.
    End Sub

    ''' <summary>
    ''' Initializes a new ReportWeeklyActivityds9 object with the passed values.
    ''' </summary>
    Public Sub New(ByVal management As Decimal, ByVal kitchen As Decimal, ByVal driver As Decimal, ByVal franchisee As Decimal, ByVal totalWages As Decimal, ByVal totalHours As Decimal, ByVal averageHourlyRate As Decimal, ByVal tradingDate As String)
        ' Stores the eight arguments as given; TotalWages and AverageHourlyRate are not compared
        ' with the per-group values or TotalHours.
        _management = management
        _kitchen = kitchen
        _driver = driver
        _franchisee = franchisee
        _totalWages = totalWages
        _totalHours = totalHours
        _averageHourlyRate = averageHourlyRate
        _tradingDate = tradingDate
    End Sub

    ''' <summary>
    ''' Initializes a new ReportWeeklyActivityds9 object based on the values read from the passed DataRow.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        MyBase.New()
        ' Each column is fetched by its property name with Decimal.Zero passed as the default;
        ' TradingDate passes Nothing instead.
        _management = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "Management", Decimal.Zero)
        _kitchen = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "Kitchen", Decimal.Zero)
        _driver = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "Driver", Decimal.Zero)
        _franchisee = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "Franchisee", Decimal.Zero)
        _totalWages = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "TotalWages", Decimal.Zero)
        _totalHours = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "TotalHours", Decimal.Zero)
        _averageHourlyRate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "AverageHourlyRate", Decimal.Zero)
        _tradingDate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of String)(row, "TradingDate", Nothing)
    End Sub

    ''' <summary>
    ''' Initializes a new ReportWeeklyActivityds9 object based on the values read from the passed IDataReader.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New()
        ' Reads only the record the reader currently points at, so Read must already have returned
        ' True.
        _management = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Management", Decimal.Zero)
        _kitchen = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Kitchen", Decimal.Zero)
        _driver = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Driver", Decimal.Zero)
        _franchisee = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Franchisee", Decimal.Zero)
        _totalWages = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "TotalWages", Decimal.Zero)
        _totalHours = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "TotalHours", Decimal.Zero)
        _averageHourlyRate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "AverageHourlyRate", Decimal.Zero)
        _tradingDate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "TradingDate", Nothing)
        ' The list constructor passes False so this does not close a reader it is still looping
        ' over.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Initializes a new ReportWeeklyActivityds9 object based on the values read from the passed IDictionary.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()
        _management = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Management", Decimal.Zero)
        _kitchen = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Kitchen", Decimal.Zero)
        _driver = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Driver", Decimal.Zero)
        _franchisee = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Franchisee", Decimal.Zero)
        _totalWages = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "TotalWages", Decimal.Zero)
        _totalHours = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "TotalHours", Decimal.Zero)
        _averageHourlyRate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "AverageHourlyRate", Decimal.Zero)
        ' TradingDate defaults to String.Empty here, not Nothing as in the row and reader
        ' constructors.
        _tradingDate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "TradingDate", String.Empty)
    End Sub

#End Region

#Region "Business Properties and Methods"

    Private _management As Decimal = 0

    Public Overridable Property Management() As Decimal
        Get
            Return _management
        End Get
        Set(ByVal value As Decimal)
            _management = value
            ' Every setter clears the cache the same way; for example, setting Management to 250
            ' and then reading Items rebuilds the dictionary with Management mapped to 250.
            _items = Nothing
        End Set
    End Property


    Private _kitchen As Decimal = 0

    Public Overridable Property Kitchen() As Decimal
        Get
            Return _kitchen
        End Get
        Set(ByVal value As Decimal)
            _kitchen = value
            _items = Nothing
        End Set
    End Property


    Private _driver As Decimal = 0

    Public Overridable Property Driver() As Decimal
        Get
            Return _driver
        End Get
        Set(ByVal value As Decimal)
            _driver = value
            _items = Nothing
        End Set
    End Property


    Private _franchisee As Decimal = 0

    Public Overridable Property Franchisee() As Decimal
        Get
            Return _franchisee
        End Get
        Set(ByVal value As Decimal)
            _franchisee = value
            _items = Nothing
        End Set
    End Property


    Private _totalWages As Decimal = 0

    Public Overridable Property TotalWages() As Decimal
        Get
            Return _totalWages
        End Get
        Set(ByVal value As Decimal)
            _totalWages = value
            ' Assigning TotalWages leaves Management, Kitchen, Driver and Franchisee as they were;
            ' no sum is kept in step.
            _items = Nothing
        End Set
    End Property


    Private _totalHours As Decimal = 0

    Public Overridable Property TotalHours() As Decimal
        Get
            Return _totalHours
        End Get
        Set(ByVal value As Decimal)
            _totalHours = value
            _items = Nothing
        End Set
    End Property


    Private _averageHourlyRate As Decimal = 0

    Public Overridable Property AverageHourlyRate() As Decimal
        Get
            Return _averageHourlyRate
        End Get
        Set(ByVal value As Decimal)
            _averageHourlyRate = value
            ' Setting TotalWages or TotalHours does not update AverageHourlyRate; all three are
            ' independent fields.
            _items = Nothing
        End Set
    End Property


    Private _tradingDate As String

    Public Overridable Property TradingDate() As String
        Get
            Return _tradingDate
        End Get
        Set(ByVal value As String)
            _tradingDate = value
            _items = Nothing
        End Set
    End Property


    ''' <summary>
    ''' Lazily built name-to-value snapshot of all eight fields, added in the same order as
    ''' PropertyInformation lists them; Nothing means it must be rebuilt.
    ''' </summary>
    Private _items As Generic.Dictionary(Of String, Object)

    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Rebuilt only when construction or a setter left it Nothing; until then the same
            ' dictionary is returned, so a caller's edits to it stay until the next setter call.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("Management", _management)
                _items.Add("Kitchen", _kitchen)
                _items.Add("Driver", _driver)
                _items.Add("Franchisee", _franchisee)
                _items.Add("TotalWages", _totalWages)
                _items.Add("TotalHours", _totalHours)
                _items.Add("AverageHourlyRate", _averageHourlyRate)
                ' TradingDate can be Nothing here, for example after the parameterless
                ' constructor.
                _items.Add("TradingDate", _tradingDate)
            End If
            Return _items
        End Get
    End Property


    Public Shared ReadOnly Property Empty() As ReportWeeklyActivityds9
        Get
            ' Lazily creates one shared instance; since it is returned on every later call,
            ' setting any property on it changes what all later callers get.
            If _empty Is Nothing Then
                Dim emptyInstance As New ReportWeeklyActivityds9()

                With emptyInstance
                    ' These assignments go through the setters, which also reset _items on the new
                    ' instance.
                    .Management = Decimal.Zero
                    .Kitchen = Decimal.Zero
                    .Driver = Decimal.Zero
                    .Franchisee = Decimal.Zero
                    .TotalWages = Decimal.Zero
                    .TotalHours = Decimal.Zero
                    .AverageHourlyRate = Decimal.Zero
                    .TradingDate = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region "Type Members"

    ''' <summary>
    ''' Backing field for Empty; declared after the property but shared by all instances of the
    ''' class.
    ''' </summary>
    Private Shared _empty As ReportWeeklyActivityds9

    ''' <summary>
    ''' Returns the PropertyInfoCollection object for the System.Type.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim col As New RENVATEC.Utilities.PropertyInfoCollection
        Dim tt As Type = GetType(ReportWeeklyActivityds9)
        ' GetProperty returns Nothing for a name with no matching public property, so renaming a
        ' property requires updating its string here.
        col.Add(tt.GetProperty("Management"))
        col.Add(tt.GetProperty("Kitchen"))
        col.Add(tt.GetProperty("Driver"))
        col.Add(tt.GetProperty("Franchisee"))
        col.Add(tt.GetProperty("TotalWages"))
        col.Add(tt.GetProperty("TotalHours"))
        col.Add(tt.GetProperty("AverageHourlyRate"))
        col.Add(tt.GetProperty("TradingDate"))

        Return col
    End Function

    ''' <summary>
    ''' Returns the PropertyInfoCollection object for the System.Type based on the fields selected in the IDataReader passed by the Data Access Layer.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' Use all columns to return
        Return PropertyInformation()
    End Function

#End Region

End Class
End Namespace

#Region "Business Object DataReader"
Namespace ElvoLio
''' <summary>
''' Represents a collection of ReportWeeklyActivityds9 objects.
''' </summary>
<Serializable()> _
Public Class ReportWeeklyActivityds9List
    Inherits System.Collections.Generic.List(Of ReportWeeklyActivityds9)

#Region "Constructors"

    ''' <summary>Creates an empty list</summary>
    Public Sub New()
    End Sub

    ''' <summary>Creates a list filled with the values read from the passed DataReader.</summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            While reader.Read()
                ' Each pass builds one object from the current record; an empty result set leaves
                ' the list empty.
                Me.Add(New ReportWeeklyActivityds9(reader, False))
            End While
        Finally
            ' Also runs when an item constructor throws, closing the reader only if it is open and
            ' the caller asked for it.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    ''' <summary>Creates a list filled with the values read from the passed DataTable.</summary>
    Public Sub New(ByVal table As DataTable)
        For Each row As DataRow In table.Rows
            ' Rows are added in the table's order, each through the DataRow constructor and its
            ' defaults.
            Me.Add(New ReportWeeklyActivityds9(row))
        Next
    End Sub

#End Region

#Region "Methods"

    ''' <summary>Returns a list that implements MxBusinessObject</summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' Copies the references into a new base-typed list, so the objects are shared but the list
        ' itself is independent.
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    ''' <summary>Creates a new MxBusinessObjectDataReader object.</summary>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ReportWeeklyActivityds9)
        ' ReaderPropertyInformation supplies all eight properties, so the reader wrapper is handed
        ' the full property set.
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ReportWeeklyActivityds9)(Me, ReportWeeklyActivityds9.ReaderPropertyInformation)
    End Function

#End Region

End Class
End Namespace

#End Region
