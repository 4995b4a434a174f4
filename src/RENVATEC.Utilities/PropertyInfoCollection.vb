Imports System.Reflection

Namespace Global.RENVATEC.Utilities

    ''' <summary>
    ''' The properties of a business object that make up its columns, in column order.
    ''' </summary>
    <Serializable()> _
    Public Class PropertyInfoCollection
        Inherits List(Of PropertyInfo)

        ''' <summary>
        ''' The property of that name, or Nothing.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal name As String) As PropertyInfo
            Get
                Return Me.FirstOrDefault(Function(p) p IsNot Nothing AndAlso p.Name = name)
            End Get
        End Property

    End Class

End Namespace
