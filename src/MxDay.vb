Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

''' <summary>
''' A retail (trading) day: its open and close times. MxDayShift compares its shifts with them.
''' </summary>
<Serializable()> _
Public Class MxDay
    Inherits EntityBase

    ''' <summary>
    ''' Both loaders fall back to Long.MinValue for this id and to MxConstants.DATETIME_NULL for the
    ''' two times when a column cannot be read.
    ''' </summary>
    Public Overridable Property MXDayID As Long
    Public Overridable Property DayOpen As Date
    Public Overridable Property DayClose As Date

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Takes the same three columns as the reader constructor but has no reader to close.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        MXDayID = DataHelper.TryGetValueFromRow(Of Long)(row, "MXDayID", Long.MinValue)
        DayOpen = DataHelper.TryGetValueFromRow(Of Date)(row, "DayOpen", MxConstants.DATETIME_NULL)
        DayClose = DataHelper.TryGetValueFromRow(Of Date)(row, "DayClose", MxConstants.DATETIME_NULL)
    End Sub

    ''' <summary>
    ''' Reads the current row only; pass closeAfterRead False while more rows follow.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MXDayID = DataHelper.TryGetValueFromReader(Of Long)(reader, "MXDayID", Long.MinValue)
        DayOpen = DataHelper.TryGetValueFromReader(Of Date)(reader, "DayOpen", MxConstants.DATETIME_NULL)
        DayClose = DataHelper.TryGetValueFromReader(Of Date)(reader, "DayClose", MxConstants.DATETIME_NULL)
        ' Runs after all three reads, since reading a closed IDataReader throws
        ' InvalidOperationException.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Builds a new collection on each call, in declaration order. The names are strings, so
    ''' renaming a property makes GetProperty return Nothing for its entry.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Dim infos As New PropertyInfoCollection
        With GetType(MxDay)
            infos.Add(.GetProperty("MXDayID"))
            infos.Add(.GetProperty("DayOpen"))
            infos.Add(.GetProperty("DayClose"))
        End With
        Return infos
    End Function

End Class
