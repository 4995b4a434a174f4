''' <summary>
''' Holds a budget amount together with a budget date and a start and end date. All four are plain
''' read-write values with no calculation or checks.
''' </summary>
Public Class TransactionBudgetPeriodDto

  Public Property Budget() As Decimal
    Get
      Return _Budget
    End Get
    Set(value As Decimal)
      _Budget = value
    End Set
  End Property
  Private _Budget As Decimal

  Public Property BudgetDate() As DateTime
    Get
      Return _BudgetDate
    End Get
    Set(value As DateTime)
      _BudgetDate = value
    End Set
  End Property
  Private _BudgetDate As DateTime

  ''' <summary>
  ''' Visual Basic identifiers are case-insensitive, so _StartDate here refers to the _startDate
  ''' field declared below.
  ''' </summary>
  Public Property StartDate() As DateTime
    Get
      Return _StartDate
    End Get
    Set(value As DateTime)
      _StartDate = value
    End Set
  End Property
  Private _startDate As DateTime

  Public Property EndDate() As DateTime
    Get
      Return _EndDate
    End Get
    Set(value As DateTime)
      _EndDate = value
    End Set
  End Property
  Private _EndDate As DateTime

End Class
