Imports System.ComponentModel

Namespace Global.Brinofen.Common.Domain

    ''' <summary>
    ''' Base of the business objects: change notification and the name/value map of the object's fields.
    ''' </summary>
    <Serializable()> _
    Public MustInherit Class EntityBase
        Implements INotifyPropertyChanged

        <NonSerialized()> _
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' The object's values keyed by column name; each class builds and caches its own.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()> _
        Public Overridable ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                Return New Dictionary(Of String, Object)
            End Get
        End Property

    End Class

End Namespace
