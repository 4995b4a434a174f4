' Holds TrainingCourse objects in a typed List and fills it from a data reader, one course per
' row. Copy makes new courses through the TrainingCourse copy constructor, ToBaseList puts the
' same objects in an EntityBase list, and CreateReader uses
' TrainingCourse.ReaderPropertyInformation.
Imports System.Data
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports Brinofen.Common
Imports Brinofen.Common.Data


''' <summary>
''' Contains a strongly typed <see cref="List"></see> of TrainingCourse objects.
''' </summary>
<Serializable()> Public Class TrainingCourseList

    Inherits List(Of TrainingCourse)

#Region " Constructors "

    Sub New()


    End Sub

    Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Each row is built with False, so the reader stays open through the loop. The Finally block
    ''' closes it only when closeAfterRead is True and the reader is still open, even if a row
    ''' throws.
    ''' </summary>
    Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        Try
            While reader.Read
                Add(New TrainingCourse(reader, False))
            End While
        Finally
            If reader.IsClosed = False Then
                If closeAfterRead = True Then reader.Close()
            End If
        End Try

    End Sub

#End Region

#Region " ToBaseList "
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(ToArray)
    End Function
#End Region

#Region " CreateReader "

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of TrainingCourse)

        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of TrainingCourse)(Me, TrainingCourse.ReaderPropertyInformation)

    End Function
#End Region

#Region " Copy "
    Public Shadows Function Copy() As TrainingCourseList

        Dim _l As New TrainingCourseList

        For Each _item As TrainingCourse In Me

            _l.Add(New TrainingCourse(_item))

        Next

        Return _l

    End Function
#End Region


End Class
