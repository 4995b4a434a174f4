' Defines a report record holding one entity's daily figures alongside last year's figures, and a
' list type that materializes those records from a data reader or a DataTable. Each record can be
' filled from a DataRow, an IDataReader, an IDictionary or explicit arguments, and every source
' maps the same fourteen column names onto the same fields. The record keeps a lazily built
' name-to-value dictionary in Items, and each property setter discards that cache so it is rebuilt
' on the next read. PropertyInformation lists the properties in the same order as Items, and the
' list's CreateReader passes that order to MxBusinessObjectDataReader.
Imports System.Collections.ObjectModel
Imports System.Reflection
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace DALSAVEX
''' <summary>
''' One daily-business-update row: an entity ID, a brand, a date with its prior-year counterpart,
''' and five measures, each paired with a prior-year value; the measures are nullable so a missing
''' figure stays distinct from zero.
''' </summary>
<Serializable()> _
Public Class DailyBusinessUpdateReportData
    Inherits EntityBase


#Region " Constructors "
    ''' <summary>
    ''' Leaves every field at its type default (EntityID 0, Brand Nothing, measures without a
    ''' value), which differs from the placeholder values that Empty assigns.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly instead of going through the setters, so no change notification
    ''' is raised and the Items cache is not touched.
    ''' </summary>
    Public Sub New(ByVal entityID As Int64, ByVal brand As String, ByVal [date] As DateTime, ByVal dateLastYear As DateTime, ByVal sales As Decimal?, ByVal storeDays As Long?, ByVal transactionCount As Decimal?, ByVal covers As Decimal?, ByVal cogs As Decimal?, ByVal salesLastYear As Decimal?, ByVal storeDaysLastYear As Long?, ByVal transactionCountLastYear As Decimal?, ByVal coversLastYear As Decimal?, ByVal cogsLastYear As Decimal?)
        MyBase.New()
        Me._entityID = entityID
        Me._brand = brand
        Me._date = [date]
        Me._dateLastYear = dateLastYear
        Me._sales = sales
        Me._storeDays = storeDays
        Me._transactionCount = transactionCount
        Me._covers = covers
        Me._cogs = cogs
        Me._salesLastYear = salesLastYear
        Me._storeDaysLastYear = storeDaysLastYear
        Me._transactionCountLastYear = transactionCountLastYear
        Me._coversLastYear = coversLastYear
        Me._cogsLastYear = cogsLastYear
    End Sub

    ''' <summary>
    ''' Reads the fields by column name from a single row; the third argument supplies both the
    ''' value type and the default passed to the helper.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        MyBase.New()
        ' Long.MinValue serves as the default entity ID, matching the value that Empty uses.
        Me._entityID = DataHelper.TryGetValueFromRow(row, "EntityID", Long.MinValue)
        Me._brand = DataHelper.TryGetValueFromRow(row, "Brand", CType(Nothing, String))
        Me._date = DataHelper.TryGetValueFromRow(row, "Date", MxConstants.DATETIME_NULL)
        Me._dateLastYear = DataHelper.TryGetValueFromRow(row, "DateLastYear", MxConstants.DATETIME_NULL)
        ' The typed CType(Nothing, ...) fixes the helper's type argument to Decimal? instead of
        ' Object, so the field can stay without a value rather than becoming a zero Decimal.
        Me._sales = DataHelper.TryGetValueFromRow(row, "Sales", CType(Nothing, System.Nullable(Of Decimal)))
        Me._storeDays = DataHelper.TryGetValueFromRow(row, "StoreDays", CType(Nothing, System.Nullable(Of Long)))
        Me._transactionCount = DataHelper.TryGetValueFromRow(row, "TransactionCount", CType(Nothing, System.Nullable(Of Decimal)))
        Me._covers = DataHelper.TryGetValueFromRow(row, "Covers", CType(Nothing, System.Nullable(Of Decimal)))
        Me._cogs = DataHelper.TryGetValueFromRow(row, "Cogs", CType(Nothing, System.Nullable(Of Decimal)))
        Me._salesLastYear = DataHelper.TryGetValueFromRow(row, "SalesLastYear", CType(Nothing, System.Nullable(Of Decimal)))
        Me._storeDaysLastYear = DataHelper.TryGetValueFromRow(row, "StoreDaysLastYear", CType(Nothing, System.Nullable(Of Long)))
        Me._transactionCountLastYear = DataHelper.TryGetValueFromRow(row, "TransactionCountLastYear", CType(Nothing, System.Nullable(Of Decimal)))
        Me._coversLastYear = DataHelper.TryGetValueFromRow(row, "CoversLastYear", CType(Nothing, System.Nullable(Of Decimal)))
        Me._cogsLastYear = DataHelper.TryGetValueFromRow(row, "CogsLastYear", CType(Nothing, System.Nullable(Of Decimal)))
    End Sub

    ''' <summary>
    ''' Reads the reader's current row and then closes the reader, so the caller must already have
    ''' called Read, and only that one row can be taken from it.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads only the row the reader is positioned on; it never calls Read itself, which lets the
    ''' list constructor drive the loop and pass False so the reader stays open between rows.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        Me._entityID = DataHelper.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
        Me._brand = DataHelper.TryGetValueFromReader(reader, "Brand", CType(Nothing, String))
        Me._date = DataHelper.TryGetValueFromReader(reader, "Date", MxConstants.DATETIME_NULL)
        Me._dateLastYear = DataHelper.TryGetValueFromReader(reader, "DateLastYear", MxConstants.DATETIME_NULL)
        Me._sales = DataHelper.TryGetValueFromReader(reader, "Sales", CType(Nothing, System.Nullable(Of Decimal)))
        Me._storeDays = DataHelper.TryGetValueFromReader(reader, "StoreDays", CType(Nothing, System.Nullable(Of Long)))
        Me._transactionCount = DataHelper.TryGetValueFromReader(reader, "TransactionCount", CType(Nothing, System.Nullable(Of Decimal)))
        Me._covers = DataHelper.TryGetValueFromReader(reader, "Covers", CType(Nothing, System.Nullable(Of Decimal)))
        Me._cogs = DataHelper.TryGetValueFromReader(reader, "Cogs", CType(Nothing, System.Nullable(Of Decimal)))
        Me._salesLastYear = DataHelper.TryGetValueFromReader(reader, "SalesLastYear", CType(Nothing, System.Nullable(Of Decimal)))
        Me._storeDaysLastYear = DataHelper.TryGetValueFromReader(reader, "StoreDaysLastYear", CType(Nothing, System.Nullable(Of Long)))
        Me._transactionCountLastYear = DataHelper.TryGetValueFromReader(reader, "TransactionCountLastYear", CType(Nothing, System.Nullable(Of Decimal)))
        Me._coversLastYear = DataHelper.TryGetValueFromReader(reader, "CoversLastYear", CType(Nothing, System.Nullable(Of Decimal)))
        Me._cogsLastYear = DataHelper.TryGetValueFromReader(reader, "CogsLastYear", CType(Nothing, System.Nullable(Of Decimal)))
        ' Closing happens after all fourteen columns are read; closing earlier would make the
        ' later reads fail.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Same mapping as the row and reader constructors, but keyed lookups in a dictionary, e.g. one
    ''' produced from another record's Items.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        MyBase.New()
        Me._entityID = DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
        ' Unlike the row and reader constructors, this one defaults Brand to String.Empty rather
        ' than Nothing, so a record built from a dictionary without a Brand key gets an empty
        ' string.
        Me._brand = DataHelper.TryGetValueFromDictionary(dictionary, "Brand", String.Empty)
        Me._date = DataHelper.TryGetValueFromDictionary(dictionary, "Date", MxConstants.DATETIME_NULL)
        Me._dateLastYear = DataHelper.TryGetValueFromDictionary(dictionary, "DateLastYear", MxConstants.DATETIME_NULL)
        Me._sales = DataHelper.TryGetValueFromDictionary(dictionary, "Sales", CType(Nothing, System.Nullable(Of Decimal)))
        Me._storeDays = DataHelper.TryGetValueFromDictionary(dictionary, "StoreDays", CType(Nothing, System.Nullable(Of Long)))
        Me._transactionCount = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionCount", CType(Nothing, System.Nullable(Of Decimal)))
        Me._covers = DataHelper.TryGetValueFromDictionary(dictionary, "Covers", CType(Nothing, System.Nullable(Of Decimal)))
        Me._cogs = DataHelper.TryGetValueFromDictionary(dictionary, "Cogs", CType(Nothing, System.Nullable(Of Decimal)))
        Me._salesLastYear = DataHelper.TryGetValueFromDictionary(dictionary, "SalesLastYear", CType(Nothing, System.Nullable(Of Decimal)))
        Me._storeDaysLastYear = DataHelper.TryGetValueFromDictionary(dictionary, "StoreDaysLastYear", CType(Nothing, System.Nullable(Of Long)))
        Me._transactionCountLastYear = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionCountLastYear", CType(Nothing, System.Nullable(Of Decimal)))
        Me._coversLastYear = DataHelper.TryGetValueFromDictionary(dictionary, "CoversLastYear", CType(Nothing, System.Nullable(Of Decimal)))
        Me._cogsLastYear = DataHelper.TryGetValueFromDictionary(dictionary, "CogsLastYear", CType(Nothing, System.Nullable(Of Decimal)))
    End Sub
#End Region

#Region " Items Property "
    ''' <summary>
    ''' A name-to-value snapshot of all fourteen fields, left out of XML serialization; the keys
    ''' match the column names the constructors read, so the result can be passed back to the
    ''' dictionary constructor.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The dictionary is built only on first access and reused afterwards; each property
            ' setter sets _Items to Nothing when it stores a new value, so the next read rebuilds
            ' it with current values.
            If _Items Is Nothing Then
                _Items = New Dictionary(Of String, Object)()
                ' Values are boxed when added, so a nullable field without a value is stored as
                ' Nothing in the dictionary.
                Me._Items.Add("EntityID", Me._entityID)
                Me._Items.Add("Brand", Me._brand)
                Me._Items.Add("Date", Me._date)
                Me._Items.Add("DateLastYear", Me._dateLastYear)
                Me._Items.Add("Sales", Me._sales)
                Me._Items.Add("StoreDays", Me._storeDays)
                Me._Items.Add("TransactionCount", Me._transactionCount)
                Me._Items.Add("Covers", Me._covers)
                Me._Items.Add("Cogs", Me._cogs)
                Me._Items.Add("SalesLastYear", Me._salesLastYear)
                Me._Items.Add("StoreDaysLastYear", Me._storeDaysLastYear)
                Me._Items.Add("TransactionCountLastYear", Me._transactionCountLastYear)
                Me._Items.Add("CoversLastYear", Me._coversLastYear)
                Me._Items.Add("CogsLastYear", Me._cogsLastYear)
            End If
            Return _Items
        End Get
    End Property
    ''' <summary>
    ''' Cache behind Items; Nothing means it has not been built yet or a setter has discarded it.
    ''' </summary>
    Private _Items As Dictionary(Of String, Object)
#End Region

#Region " Properties "
    ''' <summary>
    ''' Each backing field is hidden from the debugger's variable view so that only the public
    ''' property appears.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Int64
    Public Overridable Property EntityID() As Int64
        Get
            Return _entityID
        End Get
        Set(ByVal Value As Int64)
            ' Int64 is a value type, so CObj never yields Nothing here and the test reduces to
            ' "value differs"; only then is the field stored, the Items cache cleared and a change
            ' notification raised for "EntityID", which keeps assigning the same ID from raising
            ' events.
            If CObj(Me._entityID) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse CObj(Value) IsNot Nothing AndAlso Not Me._entityID.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso CObj(Me._entityID) IsNot Nothing Then
                Me._entityID = Value
                _Items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _brand As String
    Public Overridable Property Brand() As String
        Get
            Return _brand
        End Get
        Set(ByVal Value As String)
            ' The null checks come before Equals so that a Nothing current value never has Equals
            ' called on it: Nothing to "A" matches the first clause, "A" to Nothing matches the
            ' third, and Nothing to Nothing matches none, so no notification is raised.
            ' String.Equals compares ordinally and case-sensitively, so "a" to "A" counts as a
            ' change.
            If Me._brand Is Nothing AndAlso Value IsNot Nothing OrElse Value IsNot Nothing AndAlso Not Me._brand.Equals(Value) OrElse Value Is Nothing AndAlso Me._brand IsNot Nothing Then
                Me._brand = Value
                _Items = Nothing
                OnPropertyChanged("Brand")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _date As DateTime
    Public Overridable Property [Date]() As DateTime
        Get
            Return _date
        End Get
        Set(ByVal Value As DateTime)
            ' As with EntityID, DateTime is boxed and never Nothing, so the setter acts only when
            ' Equals reports a different instant, e.g. a change in the time part alone still
            ' raises "Date".
            If CObj(Me._date) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse CObj(Value) IsNot Nothing AndAlso Not Me._date.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso CObj(Me._date) IsNot Nothing Then
                Me._date = Value
                _Items = Nothing
                OnPropertyChanged("Date")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dateLastYear As DateTime
    Public Overridable Property [DateLastYear]() As DateTime
        Get
            Return _dateLastYear
        End Get
        Set(ByVal Value As DateTime)
            ' Same value-equality test as Date; assigning the same prior-year date again changes
            ' nothing and raises no notification.
            If CObj(Me._dateLastYear) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse CObj(Value) IsNot Nothing AndAlso Not Me._dateLastYear.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso CObj(Me._dateLastYear) IsNot Nothing Then
                Me._dateLastYear = Value
                _Items = Nothing
                OnPropertyChanged("DateLastYear")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sales As Decimal?
    Public Overridable Property Sales() As Decimal?
        Get
            Return _sales
        End Get
        Set(ByVal Value As Decimal?)
            ' Covers every transition: no value to 5 matches the first clause; 5 to no value boxes
            ' Value to Nothing, so 5.Equals(Nothing) is False and the change is taken; 5 to 6
            ' differs; no value to no value matches neither clause. Decimal equality ignores
            ' scale, so setting 5.00 over a stored 5.0 is no change and the stored scale remains.
            If Not Me._sales.HasValue AndAlso Value.HasValue OrElse Me._sales.HasValue AndAlso Not Me._sales.Value.Equals(CObj(Value)) Then
                Me._sales = Value
                _Items = Nothing
                OnPropertyChanged("Sales")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _storeDays As Int64?
    Public Overridable Property StoreDays() As Int64?
        Get
            Return _storeDays
        End Get
        Set(ByVal Value As Int64?)
            ' Same nullable comparison for Int64?; a boxed Long with the same number compares
            ' equal, so reassigning 30 over 30 raises nothing.
            If Not Me._storeDays.HasValue AndAlso Value.HasValue OrElse Me._storeDays.HasValue AndAlso Not Me._storeDays.Value.Equals(CObj(Value)) Then
                Me._storeDays = Value
                _Items = Nothing
                OnPropertyChanged("StoreDays")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionCount As Decimal?
    Public Overridable Property TransactionCount() As Decimal?
        Get
            Return _transactionCount
        End Get
        Set(ByVal Value As Decimal?)
            ' Same nullable-transition rule as Sales: only a real change, including clearing to no
            ' value, clears the Items cache and raises "TransactionCount".
            If Not Me._transactionCount.HasValue AndAlso Value.HasValue OrElse Me._transactionCount.HasValue AndAlso Not Me._transactionCount.Value.Equals(CObj(Value)) Then
                Me._transactionCount = Value
                _Items = Nothing
                OnPropertyChanged("TransactionCount")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _covers As Decimal?
    Public Overridable Property Covers() As Decimal?
        Get
            Return _covers
        End Get
        Set(ByVal Value As Decimal?)
            ' Same nullable-transition rule as Sales, applied to the Covers figure.
            If Not Me._covers.HasValue AndAlso Value.HasValue OrElse Me._covers.HasValue AndAlso Not Me._covers.Value.Equals(CObj(Value)) Then
                Me._covers = Value
                _Items = Nothing
                OnPropertyChanged("Covers")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _cogs As Decimal?
    Public Overridable Property Cogs() As Decimal?
        Get
            Return _cogs
        End Get
        Set(ByVal Value As Decimal?)
            ' Same nullable-transition rule as Sales, applied to the Cogs figure.
            If Not Me._cogs.HasValue AndAlso Value.HasValue OrElse Me._cogs.HasValue AndAlso Not Me._cogs.Value.Equals(CObj(Value)) Then
                Me._cogs = Value
                _Items = Nothing
                OnPropertyChanged("Cogs")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesLastYear As Decimal?
    Public Overridable Property SalesLastYear() As Decimal?
        Get
            Return _salesLastYear
        End Get
        Set(ByVal Value As Decimal?)
            ' Prior-year sales use the Sales comparison, so storing no value over an existing
            ' amount still counts as a change.
            If Not Me._salesLastYear.HasValue AndAlso Value.HasValue OrElse Me._salesLastYear.HasValue AndAlso Not Me._salesLastYear.Value.Equals(CObj(Value)) Then
                Me._salesLastYear = Value
                _Items = Nothing
                OnPropertyChanged("SalesLastYear")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _storeDaysLastYear As Int64?
    Public Overridable Property StoreDaysLastYear() As Int64?
        Get
            Return _storeDaysLastYear
        End Get
        Set(ByVal Value As Int64?)
            ' Same Int64? comparison as StoreDays, applied to the prior-year figure.
            If Not Me._storeDaysLastYear.HasValue AndAlso Value.HasValue OrElse Me._storeDaysLastYear.HasValue AndAlso Not Me._storeDaysLastYear.Value.Equals(CObj(Value)) Then
                Me._storeDaysLastYear = Value
                _Items = Nothing
                OnPropertyChanged("StoreDaysLastYear")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionCountLastYear As Decimal?
    Public Overridable Property TransactionCountLastYear() As Decimal?
        Get
            Return _transactionCountLastYear
        End Get
        Set(ByVal Value As Decimal?)
            ' Same nullable-transition rule as Sales, applied to the prior-year transaction count.
            If Not Me._transactionCountLastYear.HasValue AndAlso Value.HasValue OrElse Me._transactionCountLastYear.HasValue AndAlso Not Me._transactionCountLastYear.Value.Equals(CObj(Value)) Then
                Me._transactionCountLastYear = Value
                _Items = Nothing
                OnPropertyChanged("TransactionCountLastYear")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _coversLastYear As Decimal?
    Public Overridable Property CoversLastYear() As Decimal?
        Get
            Return _coversLastYear
        End Get
        Set(ByVal Value As Decimal?)
            ' Same nullable-transition rule as Sales, applied to prior-year covers.
            If Not Me._coversLastYear.HasValue AndAlso Value.HasValue OrElse Me._coversLastYear.HasValue AndAlso Not Me._coversLastYear.Value.Equals(CObj(Value)) Then
                Me._coversLastYear = Value
                _Items = Nothing
                OnPropertyChanged("CoversLastYear")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _cogsLastYear As Decimal?
    Public Overridable Property CogsLastYear() As Decimal?
        Get
            Return _cogsLastYear
        End Get
        Set(ByVal Value As Decimal?)
            ' Same nullable-transition rule as Sales, applied to prior-year Cogs.
            If Not Me._cogsLastYear.HasValue AndAlso Value.HasValue OrElse Me._cogsLastYear.HasValue AndAlso Not Me._cogsLastYear.Value.Equals(CObj(Value)) Then
                Me._cogsLastYear = Value
                _Items = Nothing
                OnPropertyChanged("CogsLastYear")
            End If
        End Set
    End Property

#End Region

#Region " Property Information "
    ''' <summary>
    ''' Holds the single shared placeholder instance returned by Empty; all callers receive the same
    ''' object, so changing a property on it changes it for every caller.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As DailyBusinessUpdateReportData
    Public Shared ReadOnly Property Empty() As DailyBusinessUpdateReportData
        Get
            ' Created on first access only; the values are set through the property setters, so
            ' the assignments that differ from the defaults (EntityID, Brand and the two dates)
            ' raise change notifications on the new instance.
            If _empty Is Nothing Then
                _empty = New DailyBusinessUpdateReportData()
                With _empty
                    ' From a new instance, Long.MinValue differs from 0 and String.Empty differs
                    ' from Nothing, so these two setters store their values; the measure
                    ' assignments below find no value already present and therefore change
                    ' nothing.
                    .EntityID = Long.MinValue
                    .Brand = String.Empty
                    .Date = MxConstants.DATETIME_NULL
                    .DateLastYear = MxConstants.DATETIME_NULL
                    .Sales = Nothing
                    .StoreDays = Nothing
                    .TransactionCount = Nothing
                    .Covers = Nothing
                    .Cogs = Nothing
                    .SalesLastYear = Nothing
                    .StoreDaysLastYear = Nothing
                    .TransactionCountLastYear = Nothing
                    .CoversLastYear = Nothing
                    .CogsLastYear = Nothing
                End With
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on every call, looking each property up by name in the same order as
    ''' the keys in Items; renaming a property without updating its string here would make
    ''' GetProperty return Nothing for that entry.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim _PropertyInformation As PropertyInfoCollection = New PropertyInfoCollection()
        Dim t As Type = GetType(DailyBusinessUpdateReportData)
        _PropertyInformation.Add(t.GetProperty("EntityID"))
        _PropertyInformation.Add(t.GetProperty("Brand"))
        _PropertyInformation.Add(t.GetProperty("Date"))
        _PropertyInformation.Add(t.GetProperty("DateLastYear"))
        _PropertyInformation.Add(t.GetProperty("Sales"))
        _PropertyInformation.Add(t.GetProperty("StoreDays"))
        _PropertyInformation.Add(t.GetProperty("TransactionCount"))
        _PropertyInformation.Add(t.GetProperty("Covers"))
        _PropertyInformation.Add(t.GetProperty("Cogs"))
        _PropertyInformation.Add(t.GetProperty("SalesLastYear"))
        _PropertyInformation.Add(t.GetProperty("StoreDaysLastYear"))
        _PropertyInformation.Add(t.GetProperty("TransactionCountLastYear"))
        _PropertyInformation.Add(t.GetProperty("CoversLastYear"))
        _PropertyInformation.Add(t.GetProperty("CogsLastYear"))
        Return _PropertyInformation
    End Function

    ''' <summary>
    ''' Shadows hides any inherited member with this name, so calls made through this type get this
    ''' class's property list; CreateReader relies on it to define the reader's columns.
    ''' </summary>
    Public Shared Shadows Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class


''' <summary>
''' A list of report records that can be filled directly from query results and exposed again as a
''' data reader.
''' </summary>
<Serializable()> _
Public Class DailyBusinessUpdateReportDataList
    Inherits List(Of DailyBusinessUpdateReportData)


#Region " Constructors "
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Copies the element references from the given sequence; the records themselves are shared
    ''' with the source.
    ''' </summary>
    Public Sub New(ByVal collection As IEnumerable(Of DailyBusinessUpdateReportData))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Reads every remaining row, then closes the reader.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Each row is read with closeAfterRead False; otherwise the record constructor would close the
    ''' reader after the first row and the next Read call would fail. An empty result set produces
    ''' an empty list.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        While reader.Read()
            ' The reader is positioned by Read just before the record constructor runs, which
            ' satisfies that constructor's need for a current row.
            MyBase.Add(New DailyBusinessUpdateReportData(reader, False))
        End While
        ' The IsClosed check avoids calling Close on a reader that is already closed; when
        ' closeAfterRead is False, the caller remains responsible for closing it.
        If Not reader.IsClosed Then
            If closeAfterRead Then
                reader.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' One record per row in the table's order; each is built with the row constructor, so missing
    ''' columns fall back to that constructor's defaults.
    ''' </summary>
    Public Sub New(ByVal table As DataTable)
        MyBase.New()
        For Each row As DataRow In table.Rows
            MyBase.Add(New DailyBusinessUpdateReportData(row))
        Next
    End Sub
#End Region

#Region " To Base List "
    ''' <summary>
    ''' ToArray takes a snapshot, so the returned list holds the same record objects but is a
    ''' separate list: adding or removing items in either list does not affect the other.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function
#End Region

#Region " Create Reader "
    ''' <summary>
    ''' The reader is given this list and the property order from ReaderPropertyInformation, so its
    ''' columns follow the order of PropertyInformation.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of DailyBusinessUpdateReportData)
        Return New MxBusinessObjectDataReader(Of DailyBusinessUpdateReportData)(Me, DailyBusinessUpdateReportData.ReaderPropertyInformation())
    End Function
#End Region

End Class

End Namespace
