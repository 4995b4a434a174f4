' Lets a list item carry its own insert, update and delete delegates, alongside a Guid key and a
' change state. Each delegate runs inside a caller's SqlTransaction and returns an Integer.
Imports System.Data.SqlClient

Public Delegate Function ItemDeleteMethod(ByVal item As IListObject, ByVal trans As SqlTransaction) As Integer
Public Delegate Function ItemInsertMethod(ByVal item As IListObject, ByVal trans As SqlTransaction) As Integer
Public Delegate Function ItemUpdateMethod(ByVal item As IListObject, ByVal trans As SqlTransaction) As Integer

''' <summary>
''' State uses ListObjectState, whose Unchanged, Added, Edited and Deleted values indicate which
''' delegate applies to the item.
''' </summary>
Public Interface IListObject
    ReadOnly Property InternalKey As Guid
    Property State As ListObjectState
    Property InsertMethod As ItemInsertMethod
    Property UpdateMethod As ItemUpdateMethod
    Property DeleteMethod As ItemDeleteMethod
End Interface
