' Holds ScheduleInfo items keyed by each item's Key, loads them from a data reader, merges and
' copies them, and finds the entry whose widened expected range covers a time punch. Items keep
' insertion order, and that order decides which entry a lookup returns.
Imports System.Collections.ObjectModel

Namespace Labour
<Serializable()> _
Public Class ScheduleInfoCollection
    Inherits KeyedCollection(Of Long, ScheduleInfo)


    ''' <summary>
    ''' Scans in insertion order and returns the first item whose range, widened by
    ''' outerLimitWindow, contains the punch time; returns Nothing when the collection is empty or
    ''' no item matches.
    ''' </summary>
    Public Function FindForTimePunch(ByVal timePunch As SimpleTimePunch, ByVal outerLimitWindow As Integer) As ScheduleInfo

        For Each scheduleInfoItem As ScheduleInfo In Me
            If (scheduleInfoItem.ExpectedOuterRange(outerLimitWindow).IsInRange(timePunch.Time, True)) Then

                Return scheduleInfoItem

            End If
        Next

        Return Nothing

    End Function


#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Function GetKeyForItem(ByVal item As ScheduleInfo) As Long
        Return item.Key
    End Function

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            ' Each row becomes one item; a row whose key is already present makes Add throw, and
            ' the Finally block still closes the reader.
            While (reader.Read)
                Add(New ScheduleInfo(reader, False))
            End While
        Finally
            If (Not (reader.IsClosed) AndAlso closeAfterRead) Then
                reader.Close()
            End If
        End Try
    End Sub

#End Region
#Region " Public Methods "

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ScheduleInfo)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ScheduleInfo)(Me, ScheduleInfo.ReaderPropertyInformation)
    End Function


    ''' <summary>
    ''' Add items that are not in the collection
    ''' </summary>
    Public Sub AddRange(ByVal rangeToAdd As IList(Of ScheduleInfo))

        For Each item As ScheduleInfo In rangeToAdd

            ' Keys already held are skipped, and within rangeToAdd the first item with a given key
            ' wins because it is added before later ones are checked.
            If Not Contains(item.Key) Then
                Add(item)
            End If

        Next

    End Sub

    ''' <summary>
    ''' The copy constructor doesn't work when inherited so a method is required instead
    ''' </summary>
    Public Function Copy() As ScheduleInfoCollection

        Dim coll As New ScheduleInfoCollection

        For Each item As ScheduleInfo In Me
            coll.Add(New ScheduleInfo(item))
        Next

        Return coll
    End Function

#End Region

End Class
End Namespace
