Imports System.Collections.Generic
Imports Brinofen.Common.Domain

Namespace CashManagement

#Region " TransactionPettyCashList "

    ''' <summary>
    ''' List of TransactionPettyCash. This entity represents an IOU Report.
    ''' </summary>
    <Serializable()> _
    Public Class TransactionPettyCashList
        Inherits List(Of TransactionPettyCash)

        ''' <summary>
        ''' Constructs an empty <see cref="TransactionPettyCashList"/>
        ''' </summary>
        Public Sub New()
            MyBase.new()
        End Sub

        ''' <summary>
        ''' The list takes a copy of the sequence's elements, so later changes to the source
        ''' sequence are not reflected here.
        ''' </summary>
        Public Sub New(ByVal collection As IEnumerable(Of TransactionPettyCash))
            MyBase.New(collection)
        End Sub

        ''' <summary>
        ''' Constructs a collection of TransactionPettyCash based on a datareader.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            ' Defaults to closing the reader once every row has been read.
            Me.New(reader, True)
        End Sub 'New

        ''' <summary>
        ''' Constructs a collection of TransactionPettyCash based on a datareader.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' An empty reader gives an empty list. If Read or an item constructor throws, the loop
            ' stops and the reader is left open.
            Try
                While reader.Read()
                    Me.Add(New TransactionPettyCash(reader, False))
                End While
            Finally
                ' The reader is closed only when closeAfterRead is True and it is still open. Passing
                ' False leaves the caller responsible for the reader, for example to call NextResult
                ' for a further result set.
                If (Not reader.IsClosed) Then If closeAfterRead Then reader.Close()
            End Try
        End Sub 'New

        Public Function ToBaseList() As List(Of EntityBase)
            ' ToArray copies, so adding to or removing from the returned list does not change this
            ' one. The items themselves are the same objects in both lists.
            Return New List(Of EntityBase)(Me.ToArray)
        End Function

        ''' <summary>
        ''' Returns a reader for walking all the items in the collection. 
        ''' </summary>
        Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionPettyCash)
            ' Columns are the ones TransactionPettyCash.ReaderPropertyInformation reports.
            Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionPettyCash)(Me, TransactionPettyCash.ReaderPropertyInformation)
        End Function

    End Class

#End Region

#Region "Cash Variance Report Line"

    ''' <summary>
    ''' One line of the cash variance report, for the level named by ReportLevel. It holds current,
    ''' month-to-date and year-to-date amounts, each with a last-year figure and a Var figure.
    ''' </summary>
    <Serializable()> _
    Public Class CashVarianceReportLine
        Inherits EntityBase

#Region "Fields/Props"

        Private _country As String
        '''<summary>
        ''' The name of the country to group the total cost for. 
        '''</summary>
        Public Overridable Property Country() As String
            Get
                Return _country
            End Get
            Set(ByVal value As String)
                ' AndAlso binds tighter than OrElse, so this reads as three cases: null to value,
                ' value to a different value, and value to null. The first case short-circuits
                ' before Equals is reached, so _country.Equals is never called on Nothing;
                ' reordering the clauses would throw NullReferenceException when the first value
                ' is assigned. Assigning an equal string raises no event and keeps the cache.
                If _country Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso Not _country.Equals(value) OrElse value Is Nothing AndAlso _country IsNot Nothing Then
                    _country = value
                    '[IMPORTANT] The below line is added to keep the cached items in sync with the current property values.
                    _items = Nothing
                    OnPropertyChanged("Country")
                End If
            End Set
        End Property

        Private _state As String
        '''<summary>
        ''' The state in which the account center is located. 
        '''</summary>
        Public Overridable Property State() As String
            Get
                Return _state
            End Get
            Set(ByVal value As String)
                If _state Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso Not _state.Equals(value) OrElse value Is Nothing AndAlso _state IsNot Nothing Then
                    _state = value
                    '[IMPORTANT] The below line is added to keep the cached items in sync with the current property values.
                    _items = Nothing
                    OnPropertyChanged("State")
                End If
            End Set
        End Property

        Private _area As String
        '''<summary>
        '''The name of the sales area to group the total cost for. 
        '''</summary>
        Public Overridable Property Area() As String
            Get
                Return _area
            End Get
            Set(ByVal value As String)
                If _area Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso Not _area.Equals(value) OrElse value Is Nothing AndAlso _area IsNot Nothing Then
                    _area = value
                    '[IMPORTANT] The below line is added to keep the cached items in sync with the current property values.
                    _items = Nothing
                    OnPropertyChanged("Area")
                End If
            End Set
        End Property

        Private _entity As String
        '''<summary>
        '''The name of the entity to group the total cost for. 
        '''</summary>
        Public Overridable Property Entity() As String
            Get
                Return _entity
            End Get
            Set(ByVal value As String)
                If _entity Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso Not _entity.Equals(value) OrElse value Is Nothing AndAlso _entity IsNot Nothing Then
                    _entity = value
                    '[IMPORTANT] The below line is added to keep the cached items in sync with the current property values.
                    _items = Nothing
                    OnPropertyChanged("Entity")
                End If
            End Set
        End Property

        Private _reportLevel As String
        '''<summary>
        ''' The reporting level of the line. 
        '''</summary>
        Public Overridable Property ReportLevel() As String
            Get
                Return _reportLevel
            End Get
            Set(ByVal value As String)
                If _reportLevel Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso Not _reportLevel.Equals(value) OrElse value Is Nothing AndAlso _reportLevel IsNot Nothing Then
                    _reportLevel = value
                    '[IMPORTANT] The below line is added to keep the cached items in sync with the current property values.
                    _items = Nothing
                    OnPropertyChanged("ReportLevel")
                End If
            End Set
        End Property

        ''' <summary>
        ''' "Nothing" for a Decimal is 0, so every amount starts at zero. Zero and "not set" cannot
        ''' be told apart.
        ''' </summary>
        Private _cashVariance As Decimal = Nothing
        '''<summary>
        ''' The total cash variance. 
        '''</summary>
        Public Overridable Property CashVariance() As Decimal
            Get
                Return _cashVariance
            End Get
            Set(ByVal value As Decimal)
                ' For a Decimal, "Nothing" is zero, so this test means "the new value differs from
                ' the current one". Decimal.Equals compares numeric value, not scale, so setting
                ' 1.00 over 1.0 raises no event and keeps the stored 1.0.
                If _cashVariance = Nothing AndAlso value <> Nothing OrElse value <> Nothing AndAlso Not _cashVariance.Equals(value) OrElse value = Nothing AndAlso _cashVariance <> Nothing Then
                    _cashVariance = value
                    '[IMPORTANT] The below line is added to keep the cached items in sync with the current property values.
                    _items = Nothing
                    OnPropertyChanged("CashVariance")
                End If
            End Set
        End Property

        Private _cashVarianceLastYear As Decimal = Nothing
        '''<summary>
        ''' The total of the cash variance for the same month from the previous year.
        '''</summary>
        Public Overridable Property CashVarianceLastYear() As Decimal
            Get
                Return _cashVarianceLastYear
            End Get
            Set(ByVal value As Decimal)
                If _cashVarianceLastYear = Nothing AndAlso value <> Nothing OrElse value <> Nothing AndAlso Not (_cashVarianceLastYear.Equals(value)) OrElse value = Nothing AndAlso _cashVarianceLastYear <> Nothing Then
                    _cashVarianceLastYear = value
                    '[IMPORTANT] The below line is added to keep the cached items in sync with the current property values.
                    _items = Nothing
                    OnPropertyChanged("CashVarianceLastYear")
                End If
            End Set
        End Property
        Private _cashVarianceLastYearVar As Decimal = Nothing
        Public Overridable Property CashVarianceLastYearVar() As Decimal
            Get
                Return _cashVarianceLastYearVar
            End Get
            Set(ByVal value As Decimal)
                If _cashVarianceLastYearVar = Nothing AndAlso value <> Nothing OrElse value <> Nothing AndAlso Not (_cashVarianceLastYearVar.Equals(value)) OrElse value = Nothing AndAlso _cashVarianceLastYearVar <> Nothing Then
                    _cashVarianceLastYearVar = value
                    '[IMPORTANT] The below line is added to keep the cached items in sync with the current property values.
                    _items = Nothing
                    OnPropertyChanged("CashVarianceLastYearVar")
                End If
            End Set
        End Property

        Private _cashVarianceMonthToDate As Decimal = Nothing
        '''<summary>
        ''' Total cash variances for the month aggregated.
        '''</summary>
        Public Overridable Property CashVarianceMonthToDate() As Decimal
            Get
                Return _cashVarianceMonthToDate
            End Get
            Set(ByVal value As Decimal)
                If _cashVarianceMonthToDate = Nothing AndAlso value <> Nothing OrElse value <> Nothing AndAlso Not _cashVarianceMonthToDate.Equals(value) OrElse value = Nothing AndAlso _cashVarianceMonthToDate <> Nothing Then
                    _cashVarianceMonthToDate = value
                    '[IMPORTANT] The below line is added to keep the cached items in sync with the current property values.
                    _items = Nothing
                    OnPropertyChanged("CashVarianceMonthToDate")
                End If
            End Set
        End Property

        Private _cashVarianceMonthToDateLastYear As Decimal = Nothing
        '''<summary>
        ''' Total cash variances for the month last year aggregated.
        '''</summary>
        Public Overridable Property CashVarianceMonthToDateLastYear() As Decimal
            Get
                Return _cashVarianceMonthToDateLastYear
            End Get
            Set(ByVal value As Decimal)
                If _cashVarianceMonthToDateLastYear = Nothing AndAlso value <> Nothing OrElse value <> Nothing AndAlso Not _cashVarianceMonthToDateLastYear.Equals(value) OrElse value = Nothing AndAlso _cashVarianceMonthToDateLastYear <> Nothing Then
                    _cashVarianceMonthToDateLastYear = value
                    '[IMPORTANT] The below line is added to keep the cached items in sync with the current property values.
                    _items = Nothing
                    OnPropertyChanged("CashVarianceMonthToDateLastYear")
                End If
            End Set
        End Property

        Private _cashVarianceMonthToDateLastYearVar As Decimal = Nothing
        Public Overridable Property CashVarianceMonthToDateLastYearVar() As Decimal
            Get
                Return _cashVarianceMonthToDateLastYearVar
            End Get
            Set(ByVal value As Decimal)
                If _cashVarianceMonthToDateLastYearVar = Nothing AndAlso value <> Nothing OrElse value <> Nothing AndAlso Not _cashVarianceMonthToDateLastYearVar.Equals(value) OrElse value = Nothing AndAlso _cashVarianceMonthToDateLastYearVar <> Nothing Then
                    _cashVarianceMonthToDateLastYearVar = value
                    '[IMPORTANT] The below line is added to keep the cached items in sync with the current property values.
                    _items = Nothing
                    OnPropertyChanged("CashVarianceMonthToDateLastYearVar")
                End If
            End Set
        End Property

        Private _cashVarianceYearToDate As Decimal = Nothing
        '''<summary>
        ''' Total cash variance for the year aggregated.
        '''</summary>
        Public Overridable Property CashVarianceYearToDate() As Decimal
            Get
                Return _cashVarianceYearToDate
            End Get
            Set(ByVal value As Decimal)
                If _cashVarianceYearToDate = Nothing AndAlso value <> Nothing OrElse value <> Nothing AndAlso Not _cashVarianceYearToDate.Equals(value) OrElse value = Nothing AndAlso _cashVarianceYearToDate <> Nothing Then
                    _cashVarianceYearToDate = value
                    '[IMPORTANT] The below line is added to keep the cached items in sync with the current property values.
                    _items = Nothing
                    OnPropertyChanged("CashVarianceYearToDate")
                End If
            End Set
        End Property

        Private _cashVarianceYearToDateLastYear As Decimal = Nothing
        '''<summary>
        ''' Total cash variances for the year Last year.
        ''' Total cash variances for the year this Year Last Year aggregated.
        '''</summary>
        Public Overridable Property CashVarianceYearToDateLastYear() As Decimal
            Get
                Return _cashVarianceYearToDateLastYear
            End Get
            Set(ByVal value As Decimal)
                If _cashVarianceYearToDateLastYear = Nothing AndAlso value <> Nothing OrElse value <> Nothing AndAlso Not _cashVarianceYearToDateLastYear.Equals(value) OrElse value = Nothing AndAlso _cashVarianceYearToDateLastYear <> Nothing Then
                    _cashVarianceYearToDateLastYear = value
                    '[IMPORTANT] The below line is added to keep the cached items in sync with the current property values.
                    _items = Nothing
                    OnPropertyChanged("CashVarianceYearToDateLastYear")
                End If
            End Set
        End Property

        Private _cashVarianceYearToDateLastYearVar As Decimal = Nothing
        Public Overridable Property CashVarianceYearToDateLastYearVar() As Decimal
            Get
                Return _cashVarianceYearToDateLastYearVar
            End Get
            Set(ByVal value As Decimal)
                If _cashVarianceYearToDateLastYearVar = Nothing AndAlso value <> Nothing OrElse value <> Nothing AndAlso Not _cashVarianceYearToDateLastYearVar.Equals(value) OrElse value = Nothing AndAlso _cashVarianceYearToDateLastYearVar <> Nothing Then
                    _cashVarianceYearToDateLastYearVar = value
                    '[IMPORTANT] The below line is added to keep the cached items in sync with the current property values.
                    _items = Nothing
                    OnPropertyChanged("CashVarianceYearToDateLastYearVar")
                End If
            End Set
        End Property

#End Region

#Region "Construction"
        ''' <summary>
        ''' All strings start as Nothing and all decimals as 0.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Assigns fields directly, so no PropertyChanged is raised during construction.
        ''' </summary>
        Public Sub New(ByVal country As String, _
                        ByVal state As String, _
                        ByVal area As String, _
                        ByVal entity As String, _
                        ByVal reportLevel As String, _
                        ByVal cashVariance As Decimal, _
                        ByVal cashVarianceLastYear As Decimal, _
                        ByVal cashVarianceLastYearVar As Decimal, _
                        ByVal cashVarianceMonthToDate As Decimal, _
                        ByVal cashVarianceMonthToDateLastYear As Decimal, _
                        ByVal cashVarianceMonthToDateLastYearVar As Decimal, _
                        ByVal cashVarianceYearToDate As Decimal, _
                        ByVal cashVarianceYearToDateLastYear As Decimal, _
                        ByVal cashVarianceYearToDateLastYearVar As Decimal)

            _country = country
            _state = state
            _area = area
            _entity = entity
            _reportLevel = reportLevel
            _cashVariance = cashVariance
            _cashVarianceLastYear = cashVarianceLastYear
            _cashVarianceLastYearVar = cashVarianceLastYearVar
            _cashVarianceMonthToDate = cashVarianceMonthToDate
            _cashVarianceMonthToDateLastYear = cashVarianceMonthToDateLastYear
            _cashVarianceMonthToDateLastYearVar = cashVarianceMonthToDateLastYearVar
            _cashVarianceYearToDate = cashVarianceYearToDate
            _cashVarianceYearToDateLastYear = cashVarianceYearToDateLastYear
            _cashVarianceYearToDateLastYearVar = cashVarianceYearToDateLastYearVar
        End Sub

        ''' <summary>
        ''' A column missing from the row leaves a string as Nothing and a decimal as 0. The
        ''' dictionary constructor below uses String.Empty for missing strings instead, so the same
        ''' missing data gives Nothing here but "" there.
        ''' </summary>
        Public Sub New(ByVal row As DataRow)
            _country = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "Country", Nothing)
            _state = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "State", Nothing)
            _area = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "Area", Nothing)
            _entity = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "Entity", Nothing)
            _reportLevel = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "ReportLevel", Nothing)
            _cashVariance = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "CashVariance", Nothing)
            _cashVarianceLastYear = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "CashVarianceLastYear", Nothing)
            _cashVarianceLastYearVar = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "CashVarianceLastYearVar", Nothing)
            _cashVarianceMonthToDate = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "CashVarianceMonthToDate", Nothing)
            _cashVarianceMonthToDateLastYear = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "CashVarianceMonthToDateLastYear", Nothing)
            _cashVarianceMonthToDateLastYearVar = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "CashVarianceMonthToDateLastYearVar", Nothing)
            _cashVarianceYearToDate = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "CashVarianceYearToDate", Nothing)
            _cashVarianceYearToDateLastYear = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "CashVarianceYearToDateLastYear", Nothing)
            _cashVarianceYearToDateLastYearVar = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "CashVarianceYearToDateLastYearVar", Nothing)
        End Sub

        ''' <summary>
        ''' Missing string keys become String.Empty, not Nothing as in the DataRow constructor.
        ''' Missing decimal keys become 0.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _country = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Country", String.Empty)
            _state = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "State", String.Empty)
            _area = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Area", String.Empty)
            _entity = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
            _reportLevel = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ReportLevel", String.Empty)
            _cashVariance = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CashVariance", Nothing)
            _cashVarianceLastYear = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CashVarianceLastYear", Nothing)
            _cashVarianceLastYearVar = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CashVarianceLastYearVar", Nothing)
            _cashVarianceMonthToDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CashVarianceMonthToDate", Nothing)
            _cashVarianceMonthToDateLastYear = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CashVarianceMonthToDateLastYear", Nothing)
            _cashVarianceMonthToDateLastYearVar = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CashVarianceMonthToDateLastYearVar", Nothing)
            _cashVarianceYearToDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CashVarianceYearToDate", Nothing)
            _cashVarianceYearToDateLastYear = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CashVarianceYearToDateLastYear", Nothing)
            _cashVarianceYearToDateLastYearVar = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CashVarianceYearToDateLastYearVar", Nothing)
        End Sub

#End Region

#Region "Methods"

        Private _items As Dictionary(Of String, Object)
        ''' <summary>
        ''' Kept out of XmlSerializer output because it only mirrors the properties.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Built lazily on first read and rebuilt after any setter clears it. The keys must
                ' match the property names so they line up with PropertyInformation and the
                ' constructor keys. The constructors set fields directly, but _items is still
                ' Nothing at that point, so the first read sees the constructed values.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("Country", _country)
                    _items.Add("State", _state)
                    _items.Add("Area", _area)
                    _items.Add("Entity", _entity)
                    _items.Add("ReportLevel", _reportLevel)
                    _items.Add("CashVariance", _cashVariance)
                    _items.Add("CashVarianceLastYear", _cashVarianceLastYear)
                    _items.Add("CashVarianceLastYearVar", _cashVarianceLastYearVar)
                    _items.Add("CashVarianceMonthToDate", _cashVarianceMonthToDate)
                    _items.Add("CashVarianceMonthToDateLastYear", _cashVarianceMonthToDateLastYear)
                    _items.Add("CashVarianceMonthToDateLastYearVar", _cashVarianceMonthToDateLastYearVar)
                    _items.Add("CashVarianceYearToDate", _cashVarianceYearToDate)
                    _items.Add("CashVarianceYearToDateLastYear", _cashVarianceYearToDateLastYear)
                    _items.Add("CashVarianceYearToDateLastYearVar", _cashVarianceYearToDateLastYearVar)
                End If
                Return _items
            End Get
        End Property

        Public Shared ReadOnly Property Empty() As CashVarianceReportLine
            Get
                ' Every call returns the same shared instance, so a change made to it through any
                ' setter is seen by every later caller of Empty.
                If _empty Is Nothing Then
                    Dim emptyInstance As New CashVarianceReportLine
                    With emptyInstance
                        ' These go through the setters rather than the fields. Strings change from
                        ' Nothing to String.Empty and raise PropertyChanged. The decimals are
                        ' already 0, so setting 0 raises no event.
                        .Country = String.Empty
                        .State = String.Empty
                        .Area = String.Empty
                        .Entity = String.Empty
                        .ReportLevel = String.Empty
                        .CashVariance = 0
                        .CashVarianceLastYear = 0
                        .CashVarianceLastYearVar = 0
                        .CashVarianceMonthToDate = 0
                        .CashVarianceMonthToDateLastYear = 0
                        .CashVarianceMonthToDateLastYearVar = 0
                        .CashVarianceYearToDate = 0
                        .CashVarianceYearToDateLastYear = 0
                        .CashVarianceYearToDateLastYearVar = 0

                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property
        Private Shared _empty As CashVarianceReportLine


        ''' <summary>
        ''' Looks up properties by name string, so a renamed property must be renamed here as well.
        ''' Type.GetProperty returns Nothing for a name it cannot find. A new collection is built by
        ''' reflection on every call.
        ''' </summary>
        Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Dim infos As New RENVATEC.Utilities.PropertyInfoCollection
            With GetType(CashVarianceReportLine)
                infos.Add(.GetProperty("Country"))
                infos.Add(.GetProperty("State"))
                infos.Add(.GetProperty("Area"))
                infos.Add(.GetProperty("Entity"))
                infos.Add(.GetProperty("ReportLevel"))
                infos.Add(.GetProperty("CashVariance"))
                infos.Add(.GetProperty("CashVarianceLastYear"))
                infos.Add(.GetProperty("CashVarianceLastYearVar"))
                infos.Add(.GetProperty("CashVarianceMonthToDate"))
                infos.Add(.GetProperty("CashVarianceMonthToDateLastYear"))
                infos.Add(.GetProperty("CashVarianceMonthToDateLastYearVar"))
                infos.Add(.GetProperty("CashVarianceYearToDate"))
                infos.Add(.GetProperty("CashVarianceYearToDateLastYear"))
                infos.Add(.GetProperty("CashVarianceYearToDateLastYearVar"))

            End With
            Return infos
        End Function

        ''' <summary>
        ''' Gets a collection of properties supported as readers.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            ' Readers expose exactly the properties listed in PropertyInformation, in the same
            ' order.
            Return PropertyInformation()
        End Function

#End Region

    End Class


#End Region

End Namespace
