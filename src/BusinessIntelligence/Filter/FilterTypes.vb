' Enumerates the data types, comparison operators and group joins a filter can use, plus an
' interface that exposes an integer order for filter objects.
Imports System.Web.UI.WebControls

Namespace BusinessIntelligence.Filter
Public Enum FilterDataType
    Text = 1
    DateTime = 2
    [Boolean] = 3
    Number = 4
End Enum

Public Enum FilterOperatorType
    Contains = 1
    DoesNotContain = 2
    StartsWith = 3
    EndsWith = 4
    EqualTo = 5
    NotEqualTo = 6
    GreaterThan = 7
    GreaterThanOrEqualTo = 8
    LessThan = 9
    LessThanOrEqualTo = 10
End Enum

Public Enum FilterGroupJoinType
    [And] = 1
    [Or] = 2
    NotAnd = 3
    NotOr = 4
End Enum

''' <summary>
''' FilterObjectOrder is read-only, so each implementation fixes its own order.
''' </summary>
Public Interface IOrderedFilterObject
    ReadOnly Property FilterObjectOrder() As Integer
End Interface
End Namespace
