' Adapts the transfer line to the unit-conversion base class. The third transfer unit acts as the
' base unit, and the reporting unit is shown only in display mode 3 when both units are set. The
' conversion overrides rescale a fixed subset of quantities and the unit cost through the property
' setters.
#Region " Class TransactionTransferDetail "

Partial Public Class TransactionTransferDetail

#Region " Base Unit Conversion Methods "

#Region " Properties "
    Public Overrides ReadOnly Property BaseUnit() As String
        Get
            Return TransferUnit3
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayUnit() As String
        Get
            ' With UnitsToDisplay 3 but ReportingUnit empty, CanBeConverted fails, so
            ' TransferUnit3 is shown.
            If CanBeConverted() Then
                Select Case UnitsToDisplay
                    Case 3
                        Return ReportingUnit
                End Select
            End If
            Return TransferUnit3
        End Get
    End Property
#End Region

#Region " Methods "
    Public Overrides Function CanBeConverted() As Boolean
        Select Case UnitsToDisplay
            Case 3
                Return Not String.IsNullOrEmpty(TransferUnit3) AndAlso Not String.IsNullOrEmpty(ReportingUnit)
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Only these four values are rescaled; TransferQty1, TransferQty2, TransferCost and
    ''' OriginalTransferQty keep their loaded values in either direction.
    ''' </summary>
    Protected Overrides Sub ConvertValuesToBaseUnits()
        '*** Convert Quantities to Base Units
        TransferQty = ConvertQuantityToBaseUnits(TransferQty)
        TransferQty3 = ConvertQuantityToBaseUnits(TransferQty3)
        '*** Convert Costs to Base Units
        TransferUnitCost = ConvertCostToBaseUnits(TransferUnitCost)

        OnHandQty = ConvertQuantityToBaseUnits(OnHandQty)
    End Sub

    Protected Overrides Sub ConvertValuesToDisplayUnits()
        '*** Convert Quantities to Display Units
        TransferQty = ConvertQuantityToDisplayUnits(TransferQty)
        TransferQty3 = ConvertQuantityToDisplayUnits(TransferQty3)
        '*** Convert Costs to Display Units
        TransferUnitCost = ConvertCostToDisplayUnits(TransferUnitCost)

        OnHandQty = ConvertQuantityToDisplayUnits(OnHandQty)
    End Sub
#End Region

#End Region

End Class

#End Region
