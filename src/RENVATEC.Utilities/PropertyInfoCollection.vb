Imports System.Reflection

Namespace Global.RENVATEC.Utilities

    ''' <summary>
    ''' The properties of a business object that make up its columns, in column order.
    ''' </summary>
    <Serializable()> _
    Public Class PropertyInfoCollection
        Inherits List(Of PropertyInfo)

    End Class

End Namespace
