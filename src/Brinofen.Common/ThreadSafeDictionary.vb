Imports System.Collections.Concurrent

Namespace Global.Brinofen.Common

    ''' <summary>
    ''' A dictionary that several threads may read and write at once.
    ''' </summary>
    <Serializable()> _
    Public Class ThreadSafeDictionary(Of TKey, TValue)
        Inherits ConcurrentDictionary(Of TKey, TValue)

    End Class

    ''' <summary>
    ''' An object that can add another of its kind into itself.
    ''' </summary>
    Public Interface IAggregatable(Of T)

        Sub Sum(ByVal item As T)

    End Interface

End Namespace
