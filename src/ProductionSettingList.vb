Imports System
Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities
''' <summary>
''' ProductionSetting business object list.
''' </summary>
<Serializable()> _
Public Class ProductionSettingList
    Inherits List(Of ProductionSetting)

    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal reader As IDataReader)
        ' Rows are built with closeAfterRead False. The reader is closed here once exhausted,
        ' whether or not any row was read.
        Do While reader.Read()
            Me.Add(New ProductionSetting(reader, False))
        Loop
        If Not reader.IsClosed Then reader.Close()
    End Sub

    ''' <summary>
    ''' Copy all the objects in the collection to a new list of MxBusinessObjects
    ''' </summary>
    ''' <returns>A List of MxBusinessObjects</returns>
    ''' <remarks></remarks>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' Entries are shared with this list, not cloned.
        Return New List(Of MxBusinessObject)(ToArray())
    End Function

End Class
