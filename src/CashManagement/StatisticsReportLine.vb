' Models one row of a transaction statistics report. Five text columns place the row by country,
' state, area, entity and report level, and fifteen decimal columns hold total, void and cancelled
' figures and void and cancelled percentages, each unsuffixed, month-to-date and year-to-date. A
' line is filled from explicit values, a DataRow or a dictionary, all keyed by the same column
' names. Each property setter stores a changed value, drops the cached Items dictionary so it is
' rebuilt on the next read, and raises OnPropertyChanged. PropertyInformation lists the same
' twenty properties by reflection, and Empty supplies one shared blank line.
Imports System.Data
Imports RENVATEC.Utilities

Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

Namespace CashManagement


#Region " StatisticsReportLine "

    ''' <summary>
    ''' Derives from EntityBase and overrides its Items property; Serializable lets the whole line
    ''' be binary-serialized, and every field not marked otherwise, the cached _items dictionary
    ''' among them, goes into that payload.
    ''' </summary>
    <Serializable()> _
    Public Class StatisticsReportLine
        Inherits EntityBase

        ''' <summary>
        ''' Leaves the five text fields at Nothing and the fifteen decimals at zero; Empty starts
        ''' from this state and then sets the text fields to String.Empty.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Copies each argument straight into its backing field without going through the setters,
        ''' so no PropertyChanged is raised during construction. Decimal arguments are positional in
        ''' the order total, void, cancelled, void percentage, cancelled percentage for each of the
        ''' three periods, so swapping two of them still compiles and silently stores them in the
        ''' wrong fields.
        ''' </summary>
        Public Sub New(country As String, state As String, area As String, entity As String, reportLevel As String, transactionsTotal As Decimal, transactionsVoid As Decimal, transactionsCancelled As Decimal, transactionsVoidPerc As Decimal, transactionsCancelledPerc As Decimal, _
            transactionsTotalMonthToDate As Decimal, transactionsVoidMonthToDate As Decimal, transactionsCancelledMonthToDate As Decimal, transactionsVoidPercMonthToDate As Decimal, transactionsCancelledPercMonthToDate As Decimal, _
            transactionsTotalYearToDate As Decimal, transactionsVoidYearToDate As Decimal, transactionsCancelledYearToDate As Decimal, transactionsVoidPercYearToDate As Decimal, transactionsCancelledPercYearToDate As Decimal)

            Me._country = country
            Me._state = state
            Me._area = area
            Me._entity = entity
            Me._reportLevel = reportLevel
            Me._transactionsTotal = transactionsTotal
            Me._transactionsVoid = transactionsVoid
            Me._transactionsCancelled = transactionsCancelled
            ' Percentages are stored exactly as passed; nothing in this class computes them from
            ' the total, void and cancelled figures, so callers must keep them consistent.
            Me._transactionsVoidPerc = transactionsVoidPerc
            Me._transactionsCancelledPerc = transactionsCancelledPerc
            Me._transactionsTotalMonthToDate = transactionsTotalMonthToDate
            Me._transactionsVoidMonthToDate = transactionsVoidMonthToDate
            Me._transactionsCancelledMonthToDate = transactionsCancelledMonthToDate
            Me._transactionsVoidPercMonthToDate = transactionsVoidPercMonthToDate
            Me._transactionsCancelledPercMonthToDate = transactionsCancelledPercMonthToDate
            Me._transactionsTotalYearToDate = transactionsTotalYearToDate
            Me._transactionsVoidYearToDate = transactionsVoidYearToDate
            Me._transactionsCancelledYearToDate = transactionsCancelledYearToDate
            Me._transactionsVoidPercYearToDate = transactionsVoidPercYearToDate
            Me._transactionsCancelledPercYearToDate = transactionsCancelledPercYearToDate
        End Sub

        ''' <summary>
        ''' Reads each column by name through DataHelper.TryGetValueFromRow, passing a default as
        ''' the third argument: Nothing for text columns and zero for decimals. Setters are bypassed
        ''' here as well, so no change notifications fire and _items stays Nothing.
        ''' </summary>
        Public Sub New(row As DataRow)
            ' The column name must match the query's column exactly; it is also the key Items uses
            ' and the name PropertyInformation looks up.
            Me._country = DataHelper.TryGetValueFromRow(Of String)(row, "Country", Nothing)
            Me._state = DataHelper.TryGetValueFromRow(Of String)(row, "State", Nothing)
            Me._area = DataHelper.TryGetValueFromRow(Of String)(row, "Area", Nothing)
            Me._entity = DataHelper.TryGetValueFromRow(Of String)(row, "Entity", Nothing)
            Me._reportLevel = DataHelper.TryGetValueFromRow(Of String)(row, "ReportLevel", Nothing)
            ' Every decimal column gets Decimal.Zero as its default, so a figure the helper cannot
            ' supply reads as 0 rather than as a missing value.
            Me._transactionsTotal = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TransactionsTotal", Decimal.Zero)
            Me._transactionsVoid = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TransactionsVoid", Decimal.Zero)
            Me._transactionsCancelled = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TransactionsCancelled", Decimal.Zero)
            Me._transactionsVoidPerc = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TransactionsVoidPerc", Decimal.Zero)
            Me._transactionsCancelledPerc = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TransactionsCancelledPerc", Decimal.Zero)
            Me._transactionsTotalMonthToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TransactionsTotalMonthToDate", Decimal.Zero)
            Me._transactionsVoidMonthToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TransactionsVoidMonthToDate", Decimal.Zero)
            Me._transactionsCancelledMonthToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TransactionsCancelledMonthToDate", Decimal.Zero)
            Me._transactionsVoidPercMonthToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TransactionsVoidPercMonthToDate", Decimal.Zero)
            Me._transactionsCancelledPercMonthToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TransactionsCancelledPercMonthToDate", Decimal.Zero)
            Me._transactionsTotalYearToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TransactionsTotalYearToDate", Decimal.Zero)
            Me._transactionsVoidYearToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TransactionsVoidYearToDate", Decimal.Zero)
            Me._transactionsCancelledYearToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TransactionsCancelledYearToDate", Decimal.Zero)
            Me._transactionsVoidPercYearToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TransactionsVoidPercYearToDate", Decimal.Zero)
            Me._transactionsCancelledPercYearToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TransactionsCancelledPercYearToDate", Decimal.Zero)
        End Sub

        ''' <summary>
        ''' Looks up the same names as the DataRow constructor, but the text default passed is
        ''' String.Empty instead of Nothing, so where the helper returns its default the two
        ''' constructors give "" versus Nothing. The keys match those Items produces, and Dictionary
        ''' implements IDictionary, so another line's Items can be passed in to copy it.
        ''' </summary>
        Public Sub New(dictionary As System.Collections.IDictionary)
            Me._country = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Country", String.Empty)
            Me._state = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "State", String.Empty)
            Me._area = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Area", String.Empty)
            Me._entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
            Me._reportLevel = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ReportLevel", String.Empty)
            Me._transactionsTotal = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransactionsTotal", Decimal.Zero)
            Me._transactionsVoid = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransactionsVoid", Decimal.Zero)
            Me._transactionsCancelled = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransactionsCancelled", Decimal.Zero)
            Me._transactionsVoidPerc = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransactionsVoidPerc", Decimal.Zero)
            Me._transactionsCancelledPerc = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransactionsCancelledPerc", Decimal.Zero)
            Me._transactionsTotalMonthToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransactionsTotalMonthToDate", Decimal.Zero)
            Me._transactionsVoidMonthToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransactionsVoidMonthToDate", Decimal.Zero)
            Me._transactionsCancelledMonthToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransactionsCancelledMonthToDate", Decimal.Zero)
            Me._transactionsVoidPercMonthToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransactionsVoidPercMonthToDate", Decimal.Zero)
            Me._transactionsCancelledPercMonthToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransactionsCancelledPercMonthToDate", Decimal.Zero)
            Me._transactionsTotalYearToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransactionsTotalYearToDate", Decimal.Zero)
            Me._transactionsVoidYearToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransactionsVoidYearToDate", Decimal.Zero)
            Me._transactionsCancelledYearToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransactionsCancelledYearToDate", Decimal.Zero)
            Me._transactionsVoidPercYearToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransactionsVoidPercYearToDate", Decimal.Zero)
            Me._transactionsCancelledPercYearToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransactionsCancelledPercYearToDate", Decimal.Zero)
        End Sub

#Region " Properties "

        ''' <summary>
        ''' DebuggerBrowsable Never hides the backing field in debugger windows so only the Country
        ''' property is shown; the same applies to every backing field below.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _country As String
        Public Overridable Property Country() As String
            Get
                Return _country
            End Get
            Set(ByVal value As String)
                ' Detects a real change, including transitions to and from Nothing. Order matters:
                ' the first clause catches Nothing to non-Nothing before the second clause calls
                ' _country.Equals, which would throw on a Nothing field. String.Equals is ordinal
                ' and case-sensitive, so changing "Spain" to "spain" counts as a change, while
                ' setting "Spain" again, or Nothing over Nothing, leaves the field, the cache and
                ' the event untouched.
                If (_country Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _country.Equals(value)) OrElse (value Is Nothing AndAlso _country IsNot Nothing) Then
                    _country = value
                    ' Clearing _items is what keeps Items in step with the fields; without it
                    ' Items would keep returning the dictionary built before this change.
                    _items = Nothing
                    ' Raised only after the field and the cache are updated, so a handler that
                    ' reads Country or Items sees the new value.
                    OnPropertyChanged("Country")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _state As String
        ''' <summary>
        ''' Uses the same change test, cache reset and notification order as Country; keep all
        ''' twenty setters consistent when adding a column, or Items can go stale.
        ''' </summary>
        Public Overridable Property State() As String
            Get
                Return _state
            End Get
            Set(ByVal value As String)
                ' Example: State going from Nothing to "" passes the first clause, so setting an
                ' empty string on a fresh line raises PropertyChanged even though both values look
                ' blank.
                If (_state Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _state.Equals(value)) OrElse (value Is Nothing AndAlso _state IsNot Nothing) Then
                    _state = value
                    _items = Nothing
                    OnPropertyChanged("State")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _area As String
        Public Overridable Property Area() As String
            Get
                Return _area
            End Get
            Set(ByVal value As String)
                ' Setting Area to Nothing while it holds a value passes the third clause; the
                ' field becomes Nothing, and the rebuilt Items then holds Nothing under the "Area"
                ' key.
                If (_area Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _area.Equals(value)) OrElse (value Is Nothing AndAlso _area IsNot Nothing) Then
                    _area = value
                    _items = Nothing
                    OnPropertyChanged("Area")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entity As String
        Public Overridable Property Entity() As String
            Get
                Return _entity
            End Get
            Set(ByVal value As String)
                ' Entity is stored as plain text; nothing here checks it against the other
                ' location fields or the report level.
                If (_entity Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _entity.Equals(value)) OrElse (value Is Nothing AndAlso _entity IsNot Nothing) Then
                    _entity = value
                    _items = Nothing
                    OnPropertyChanged("Entity")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _reportLevel As String
        Public Overridable Property ReportLevel() As String
            Get
                Return _reportLevel
            End Get
            Set(ByVal value As String)
                ' ReportLevel is free text in this class; no set of allowed values is enforced,
                ' and the comparison is case-sensitive like the other text properties.
                If (_reportLevel Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _reportLevel.Equals(value)) OrElse (value Is Nothing AndAlso _reportLevel IsNot Nothing) Then
                    _reportLevel = value
                    _items = Nothing
                    OnPropertyChanged("ReportLevel")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Decimal fields start at zero from the initializer, which is also the Decimal default, so
        ''' a line built with the parameterless constructor reports every figure as 0.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transactionsTotal As Decimal = Decimal.Zero
        Public Overridable Property TransactionsTotal() As Decimal
            Get
                Return _transactionsTotal
            End Get
            Set(ByVal value As Decimal)
                ' CObj boxes the Decimal, and a boxed value type is never Nothing, so the first
                ' and third clauses are always False and the test reduces to Not
                ' _transactionsTotal.Equals(value). Decimal.Equals compares numeric value, not
                ' scale: with 5.0 stored, setting 5.00 is treated as no change, so 5.0 stays and
                ' no event is raised; setting 5.01 stores it and notifies.
                If (CObj(_transactionsTotal) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _transactionsTotal.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionsTotal) IsNot Nothing) Then
                    _transactionsTotal = value
                    _items = Nothing
                    OnPropertyChanged("TransactionsTotal")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transactionsVoid As Decimal = Decimal.Zero
        Public Overridable Property TransactionsVoid() As Decimal
            Get
                Return _transactionsVoid
            End Get
            Set(ByVal value As Decimal)
                ' Changing TransactionsVoid does not recompute TransactionsVoidPerc or any total;
                ' each figure changes only through its own setter.
                If (CObj(_transactionsVoid) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _transactionsVoid.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionsVoid) IsNot Nothing) Then
                    _transactionsVoid = value
                    _items = Nothing
                    OnPropertyChanged("TransactionsVoid")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transactionsCancelled As Decimal = Decimal.Zero
        Public Overridable Property TransactionsCancelled() As Decimal
            Get
                Return _transactionsCancelled
            End Get
            Set(ByVal value As Decimal)
                ' Like every decimal setter, this one accepts negative values and any scale; no
                ' range is checked before storing.
                If (CObj(_transactionsCancelled) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _transactionsCancelled.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionsCancelled) IsNot Nothing) Then
                    _transactionsCancelled = value
                    _items = Nothing
                    OnPropertyChanged("TransactionsCancelled")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transactionsVoidPerc As Decimal = Decimal.Zero
        Public Overridable Property TransactionsVoidPerc() As Decimal
            Get
                Return _transactionsVoidPerc
            End Get
            Set(ByVal value As Decimal)
                ' A percentage is whatever number the caller supplies, for example 12.5 or 0.125;
                ' the class does not fix the scale, so whoever fills this line and whoever reads
                ' it must agree on it.
                If (CObj(_transactionsVoidPerc) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _transactionsVoidPerc.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionsVoidPerc) IsNot Nothing) Then
                    _transactionsVoidPerc = value
                    _items = Nothing
                    OnPropertyChanged("TransactionsVoidPerc")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transactionsCancelledPerc As Decimal = Decimal.Zero
        Public Overridable Property TransactionsCancelledPerc() As Decimal
            Get
                Return _transactionsCancelledPerc
            End Get
            Set(ByVal value As Decimal)
                ' Same reduced Equals test as the other decimals; assigning the current value, as
                ' Empty does with zero, raises nothing.
                If (CObj(_transactionsCancelledPerc) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _transactionsCancelledPerc.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionsCancelledPerc) IsNot Nothing) Then
                    _transactionsCancelledPerc = value
                    _items = Nothing
                    OnPropertyChanged("TransactionsCancelledPerc")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transactionsTotalMonthToDate As Decimal = Decimal.Zero
        ''' <summary>
        ''' Month-to-date figures are independent fields; nothing here aggregates the unsuffixed
        ''' figures into them.
        ''' </summary>
        Public Overridable Property TransactionsTotalMonthToDate() As Decimal
            Get
                Return _transactionsTotalMonthToDate
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_transactionsTotalMonthToDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _transactionsTotalMonthToDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionsTotalMonthToDate) IsNot Nothing) Then
                    _transactionsTotalMonthToDate = value
                    _items = Nothing
                    OnPropertyChanged("TransactionsTotalMonthToDate")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transactionsVoidMonthToDate As Decimal = Decimal.Zero
        Public Overridable Property TransactionsVoidMonthToDate() As Decimal
            Get
                Return _transactionsVoidMonthToDate
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_transactionsVoidMonthToDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _transactionsVoidMonthToDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionsVoidMonthToDate) IsNot Nothing) Then
                    _transactionsVoidMonthToDate = value
                    _items = Nothing
                    OnPropertyChanged("TransactionsVoidMonthToDate")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transactionsCancelledMonthToDate As Decimal = Decimal.Zero
        Public Overridable Property TransactionsCancelledMonthToDate() As Decimal
            Get
                Return _transactionsCancelledMonthToDate
            End Get
            Set(ByVal value As Decimal)
                ' Setting the same value twice raises OnPropertyChanged only once, on the first
                ' call that differs from the stored value.
                If (CObj(_transactionsCancelledMonthToDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _transactionsCancelledMonthToDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionsCancelledMonthToDate) IsNot Nothing) Then
                    _transactionsCancelledMonthToDate = value
                    _items = Nothing
                    OnPropertyChanged("TransactionsCancelledMonthToDate")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transactionsVoidPercMonthToDate As Decimal = Decimal.Zero
        Public Overridable Property TransactionsVoidPercMonthToDate() As Decimal
            Get
                Return _transactionsVoidPercMonthToDate
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_transactionsVoidPercMonthToDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _transactionsVoidPercMonthToDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionsVoidPercMonthToDate) IsNot Nothing) Then
                    _transactionsVoidPercMonthToDate = value
                    _items = Nothing
                    OnPropertyChanged("TransactionsVoidPercMonthToDate")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transactionsCancelledPercMonthToDate As Decimal = Decimal.Zero
        Public Overridable Property TransactionsCancelledPercMonthToDate() As Decimal
            Get
                Return _transactionsCancelledPercMonthToDate
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_transactionsCancelledPercMonthToDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _transactionsCancelledPercMonthToDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionsCancelledPercMonthToDate) IsNot Nothing) Then
                    _transactionsCancelledPercMonthToDate = value
                    _items = Nothing
                    OnPropertyChanged("TransactionsCancelledPercMonthToDate")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transactionsTotalYearToDate As Decimal = Decimal.Zero
        ''' <summary>
        ''' Year-to-date figures are also independent; no check keeps month-to-date at or below
        ''' year-to-date.
        ''' </summary>
        Public Overridable Property TransactionsTotalYearToDate() As Decimal
            Get
                Return _transactionsTotalYearToDate
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_transactionsTotalYearToDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _transactionsTotalYearToDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionsTotalYearToDate) IsNot Nothing) Then
                    _transactionsTotalYearToDate = value
                    _items = Nothing
                    OnPropertyChanged("TransactionsTotalYearToDate")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transactionsVoidYearToDate As Decimal = Decimal.Zero
        Public Overridable Property TransactionsVoidYearToDate() As Decimal
            Get
                Return _transactionsVoidYearToDate
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_transactionsVoidYearToDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _transactionsVoidYearToDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionsVoidYearToDate) IsNot Nothing) Then
                    _transactionsVoidYearToDate = value
                    _items = Nothing
                    OnPropertyChanged("TransactionsVoidYearToDate")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transactionsCancelledYearToDate As Decimal = Decimal.Zero
        Public Overridable Property TransactionsCancelledYearToDate() As Decimal
            Get
                Return _transactionsCancelledYearToDate
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_transactionsCancelledYearToDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _transactionsCancelledYearToDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionsCancelledYearToDate) IsNot Nothing) Then
                    _transactionsCancelledYearToDate = value
                    _items = Nothing
                    OnPropertyChanged("TransactionsCancelledYearToDate")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transactionsVoidPercYearToDate As Decimal = Decimal.Zero
        Public Overridable Property TransactionsVoidPercYearToDate() As Decimal
            Get
                Return _transactionsVoidPercYearToDate
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_transactionsVoidPercYearToDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _transactionsVoidPercYearToDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionsVoidPercYearToDate) IsNot Nothing) Then
                    _transactionsVoidPercYearToDate = value
                    _items = Nothing
                    OnPropertyChanged("TransactionsVoidPercYearToDate")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transactionsCancelledPercYearToDate As Decimal = Decimal.Zero
        Public Overridable Property TransactionsCancelledPercYearToDate() As Decimal
            Get
                Return _transactionsCancelledPercYearToDate
            End Get
            Set(ByVal value As Decimal)
                ' Last of the twenty change-tracked properties; a new column needs its own field,
                ' a property with this test, an Items entry, entries in all three constructors, a
                ' line in Empty and a line in PropertyInformation.
                If (CObj(_transactionsCancelledPercYearToDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _transactionsCancelledPercYearToDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionsCancelledPercYearToDate) IsNot Nothing) Then
                    _transactionsCancelledPercYearToDate = value
                    _items = Nothing
                    OnPropertyChanged("TransactionsCancelledPercYearToDate")
                End If
            End Set
        End Property

#End Region

#Region " IDictionary "

        ''' <summary>
        ''' Cache of field values by property name; Nothing means it must be rebuilt. Every setter
        ''' that stores a change resets it, while the constructors leave it Nothing.
        ''' </summary>
        Private _items As Generic.Dictionary(Of String, Object)

        ''' <summary>
        ''' XmlIgnore keeps the dictionary out of XML serialization, so XML payloads carry only the
        ''' individual properties.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' Built on the first read after construction or after any setter stored a change;
                ' later reads return the same instance until the next change.
                If _items Is Nothing Then
                    _items = New System.Collections.Generic.Dictionary(Of String, Object)

                    ' Keys use the same names as the constructors and PropertyInformation.
                    ' Dictionary.Add throws on a duplicate key, so each name may appear only once
                    ' here.
                    _items.Add("Country", _country)
                    _items.Add("State", _state)
                    _items.Add("Area", _area)
                    _items.Add("Entity", _entity)
                    _items.Add("ReportLevel", _reportLevel)
                    ' Values are copied in, the decimals boxed, so replacing an entry in the
                    ' returned dictionary does not change the line's fields, and the edit is lost
                    ' when a setter next resets the cache.
                    _items.Add("TransactionsTotal", _transactionsTotal)
                    _items.Add("TransactionsVoid", _transactionsVoid)
                    _items.Add("TransactionsCancelled", _transactionsCancelled)
                    _items.Add("TransactionsVoidPerc", _transactionsVoidPerc)
                    _items.Add("TransactionsCancelledPerc", _transactionsCancelledPerc)
                    _items.Add("TransactionsTotalMonthToDate", _transactionsTotalMonthToDate)
                    _items.Add("TransactionsVoidMonthToDate", _transactionsVoidMonthToDate)
                    _items.Add("TransactionsCancelledMonthToDate", _transactionsCancelledMonthToDate)
                    _items.Add("TransactionsVoidPercMonthToDate", _transactionsVoidPercMonthToDate)
                    _items.Add("TransactionsCancelledPercMonthToDate", _transactionsCancelledPercMonthToDate)
                    _items.Add("TransactionsTotalYearToDate", _transactionsTotalYearToDate)
                    _items.Add("TransactionsVoidYearToDate", _transactionsVoidYearToDate)
                    _items.Add("TransactionsCancelledYearToDate", _transactionsCancelledYearToDate)
                    _items.Add("TransactionsVoidPercYearToDate", _transactionsVoidPercYearToDate)
                    _items.Add("TransactionsCancelledPercYearToDate", _transactionsCancelledPercYearToDate)

                End If
                ' Returns the cached dictionary itself rather than a copy, so every caller shares
                ' it until a setter clears it.
                Return _items
            End Get
        End Property

#End Region

#Region " Empty "

        ''' <summary>
        ''' Shared by all callers; stays Nothing until Empty is first read.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As StatisticsReportLine

        ''' <summary>
        ''' Builds one blank line on first use and hands out that same object on every read. It is
        ''' mutable, so setting a property on StatisticsReportLine.Empty changes what all later
        ''' readers of Empty see.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As StatisticsReportLine
            Get
                If _empty Is Nothing Then

                    ' Fields are set through the properties: the text fields go from Nothing to
                    ' String.Empty and each raises PropertyChanged, while the decimals already
                    ' hold zero, so their setters do nothing.
                    Dim emptyInstance As New StatisticsReportLine()
                    With emptyInstance
                        .Country = String.Empty
                        .State = String.Empty
                        .Area = String.Empty
                        .Entity = String.Empty
                        .ReportLevel = String.Empty
                        ' Assigning Decimal.Zero over the initializer's zero fails the Equals
                        ' test, so these assignments leave the fields and the cache unchanged.
                        .TransactionsTotal = Decimal.Zero
                        .TransactionsVoid = Decimal.Zero
                        .TransactionsCancelled = Decimal.Zero
                        .TransactionsVoidPerc = Decimal.Zero
                        .TransactionsCancelledPerc = Decimal.Zero
                        .TransactionsTotalMonthToDate = Decimal.Zero
                        .TransactionsVoidMonthToDate = Decimal.Zero
                        .TransactionsCancelledMonthToDate = Decimal.Zero
                        .TransactionsVoidPercMonthToDate = Decimal.Zero
                        .TransactionsCancelledPercMonthToDate = Decimal.Zero
                        .TransactionsTotalYearToDate = Decimal.Zero
                        .TransactionsVoidYearToDate = Decimal.Zero
                        .TransactionsCancelledYearToDate = Decimal.Zero
                        .TransactionsVoidPercYearToDate = Decimal.Zero
                        .TransactionsCancelledPercYearToDate = Decimal.Zero
                    End With
                    ' Assigned to the shared field only after all properties are set; its text
                    ' fields are String.Empty, unlike a parameterless instance whose text fields
                    ' are Nothing.
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Builds a new collection on each call by looking up the twenty public properties by name
        ''' through reflection, in the same order as Items and the constructors; callers can change
        ''' their copy without affecting later calls.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim props As New PropertyInfoCollection()
            Dim t As Type = GetType(StatisticsReportLine)
            ' Type.GetProperty returns Nothing for a name it cannot find, so renaming a property
            ' without updating these strings adds a Nothing entry instead of failing here.
            props.Add(t.GetProperty("Country"))
            props.Add(t.GetProperty("State"))
            props.Add(t.GetProperty("Area"))
            props.Add(t.GetProperty("Entity"))
            props.Add(t.GetProperty("ReportLevel"))
            props.Add(t.GetProperty("TransactionsTotal"))
            props.Add(t.GetProperty("TransactionsVoid"))
            props.Add(t.GetProperty("TransactionsCancelled"))
            props.Add(t.GetProperty("TransactionsVoidPerc"))
            props.Add(t.GetProperty("TransactionsCancelledPerc"))
            props.Add(t.GetProperty("TransactionsTotalMonthToDate"))
            props.Add(t.GetProperty("TransactionsVoidMonthToDate"))
            props.Add(t.GetProperty("TransactionsCancelledMonthToDate"))
            props.Add(t.GetProperty("TransactionsVoidPercMonthToDate"))
            props.Add(t.GetProperty("TransactionsCancelledPercMonthToDate"))
            props.Add(t.GetProperty("TransactionsTotalYearToDate"))
            props.Add(t.GetProperty("TransactionsVoidYearToDate"))
            props.Add(t.GetProperty("TransactionsCancelledYearToDate"))
            props.Add(t.GetProperty("TransactionsVoidPercYearToDate"))
            props.Add(t.GetProperty("TransactionsCancelledPercYearToDate"))
            Return props
        End Function

        ''' <summary>
        ''' Delegates to PropertyInformation, so the reader-facing property set cannot drift from
        ''' the full set; FinancialGroupList shows FinancialGroup's member of this name being passed
        ''' to MxBusinessObjectDataReader.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function
    End Class

#End Region

End Namespace
