' Holds one dated budget amount with its identifier and comment, and also offers the date as a
' culture-formatted string.
Imports System.Globalization

Public Class TransactionBudgetDto

  ''' <summary>
  ''' Id reads and writes the _budgetId field declared below it.
  ''' </summary>
  Public Property Id() As Long
    Get
      Return _budgetId
    End Get
    Set(value As Long)
      _budgetId = value
    End Set
  End Property
  Private _budgetId As Long

  Public Property Budget() As Decimal
    Get
      Return _budget
    End Get
    Set(value As Decimal)
      _budget = value
    End Set
  End Property
  Private _budget As Decimal

  Public Property BudgetDate() As DateTime
    Get
      Return _budgetDate
    End Get
    Set(value As DateTime)
      _budgetDate = value
    End Set
  End Property
  Private _budgetDate As DateTime

  ''' <summary>
  ''' This is derived from BudgetDate every time it is read, in the current culture's short-date
  ''' format, so it has no setter.
  ''' </summary>
  Public ReadOnly Property BudgetDateFormatted() As String
    Get
      Return _budgetDate.ToString("d", CultureInfo.CurrentCulture)
    End Get
  End Property

  Public Property Comment() As String
    Get
      Return _comment
    End Get
    Set(value As String)
      _comment = value
    End Set
  End Property
  Private _comment As String

End Class
