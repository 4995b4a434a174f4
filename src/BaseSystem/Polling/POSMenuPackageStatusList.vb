' Collection of PosMenuPackageStatus records that can be filled row by row from an IDataReader,
' copied into a list of EntityBase, or exposed again as a data reader over its items.
Option Strict On
Imports Brinofen.Common.Domain



Namespace BaseSystem.Polling

	<Serializable()> _
    Public Class PosMenuPackageStatusList
        Inherits List(Of PosMenuPackageStatus)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal collection As IEnumerable(Of PosMenuPackageStatus))
            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Each Read moves one row forward and builds a record with closeAfterRead False, so the
        ''' reader stays open for the next row. The Finally block closes it only when requested and
        ''' not already closed, and it does so even if a record constructor throws.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                While reader.Read()
                    Me.Add(New PosMenuPackageStatus(reader, False))
                End While
            Finally
                If Not reader.IsClosed Then
    				If closeAfterRead Then
    					reader.Close()
    				End If
    			End If
            End Try
        End Sub
		
		''' <summary>
		''' Copies the element references into a new List(Of EntityBase); the records themselves are
		''' shared, not cloned.
		''' </summary>
		Public Function ToBaseList() As List(Of EntityBase)
			Return New List(Of EntityBase)(Me.ToArray())
		End Function
		
		''' <summary>
		''' Passes ReaderPropertyInformation so the reader exposes the fifteen properties in the
		''' same order as Items.
		''' </summary>
		Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of PosMenuPackageStatus)
            Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of PosMenuPackageStatus)(Me, PosMenuPackageStatus.ReaderPropertyInformation())
		End Function
		
    End Class
End Namespace
