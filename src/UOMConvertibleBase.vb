''' <summary>
''' Class <c>UOMConvertibleBase</c> implements all required functionality of classes that have properties that
''' need to be converted between system base Unit of Measure and a Display Unit of Measure.
''' </summary>
''' 
Public MustInherit Class UOMConvertibleBase
    Inherits Brinofen.Common.Domain.EntityBase

#Region " Enum for metric and standard "
    Public Enum UnitMode As Short
        BaseUnit = 0
        DisplayUnit = 1
    End Enum
#End Region

#Region " Private / Shared Variables / Public Constants "
    ''' <summary>
    ''' An object starts in base units at a rate of 1.0. Mode records which units the values
    ''' currently hold.
    ''' </summary>
    Private _mode As UnitMode = UnitMode.BaseUnit
    Private _conversionRate As Double = 1.0
    Private _uomToDisplay As Integer = 0
#End Region

#Region " Public methods "

    Public MustOverride ReadOnly Property BaseUnit() As String
    Public MustOverride ReadOnly Property DisplayUnit() As String
    Protected MustOverride Sub ConvertValuesToDisplayUnits()
    Protected MustOverride Sub ConvertValuesToBaseUnits()

#End Region

    '' <summary>
    '' Check if subclass contains properties that reurn boolean that will return 
    '' true semantically if at least one property has been loaded.
    '' </summary>
    Public MustOverride Function CanBeConverted() As Boolean

#Region " Public Properties "

    ''' <summary>
    ''' Holds the Unit of Measure (UOM) to which the object will be converted
    ''' This property must be set from outside the Class.
    ''' </summary>        
    ''' <remarks>
    ''' UnitsToDisplay should contain one of the LIST_VALUE_ID's
    ''' defined in the UNIT_OF_MEASURE table.
    ''' </remarks>
    Public Overridable Property UnitsToDisplay() As Integer
        Get
            Return _uomToDisplay
        End Get
        Set(ByVal Value As Integer)
             _uomToDisplay = Value
        End Set
    End Property

    Public Overridable Property ConversionRate() As Double
        Get
            Return _conversionRate
        End Get
        Set(ByVal Value As Double)
            _conversionRate = Value
        End Set
    End Property

    Public Overridable Property Mode() As UnitMode
        Get
            Return _mode
        End Get
        Set(ByVal Value As UnitMode)
            _mode = Value
        End Set
    End Property

#End Region

#Region " Public methods "

    ''' <summary>
    ''' Converts values in parent object to display unit of measure when
    ''' client asks for it.
    ''' </summary>
    ''' <remarks>This function should be called from save method before the parent
    ''' object is sent to the business class
    ''' </remarks>
    Public Overridable Sub ConvertToDisplayUnits()
        ' Skips the work when both unit names match or the values are already in display
        ' units, so repeated calls convert only once.
        If BaseUnit.Equals(DisplayUnit) OrElse _
            Me.Mode = UnitMode.DisplayUnit Then
            Exit Sub
        End If

        ' Mode is set only after the subclass converts, so if that throws, Mode stays
        ' BaseUnit.
        ConvertValuesToDisplayUnits()
        Mode = UnitMode.DisplayUnit
    End Sub

    ''' <summary>
    ''' Helper function that converst quanities from base units to display units
    ''' </summary>
    Protected Function ConvertQuantityToDisplayUnits(ByVal qty As Double) As Double
        ' MinValue marks an unset quantity and passes through unchanged. A zero rate also
        ' returns the value as is, which avoids dividing by zero in the other direction.
        If qty = Double.MinValue OrElse _
            ConversionRate = 0 Then
            Return qty
        Else
            ' Quantities are multiplied into display units and costs are divided, so quantity
            ' × cost stays the same. Example: at rate 2.5, qty 4 becomes 10 and cost 10
            ' becomes 4.
            Return qty * ConversionRate
        End If
    End Function
    Protected Function ConvertQuantityToDisplayUnits(ByVal qty As Decimal) As Decimal
        If qty = Decimal.MinValue OrElse _
            ConversionRate = 0 Then
            Return qty
        Else
            ' The arithmetic is done in Double, so the result keeps only about 15 significant
            ' digits, and a result outside the Decimal range throws OverflowException.
            Return CType(CType(qty, Double) * ConversionRate, Decimal)
        End If
    End Function
    Protected Function ConvertCostToDisplayUnits(ByVal cost As Decimal) As Decimal
        If cost = Decimal.MinValue OrElse _
            ConversionRate = 0 Then
            Return cost
        Else
            Return CType(CType(cost, Double) / ConversionRate, Decimal)
        End If
    End Function

    ''' <summary>
    ''' Converts values in parent object to Base Unit of Measure when
    ''' client asks for it.
    ''' </summary>
    ''' <remarks>This function should be called from save method before the parent
    ''' object is sent to the business class
    ''' </remarks>
    Public Overridable Sub ConvertToBaseUnits()
        ' Mirrors the guards in ConvertToDisplayUnits for the base direction.
        If Me.BaseUnit.Equals(Me.DisplayUnit) OrElse _
              Me.Mode = UnitMode.BaseUnit Then
            Exit Sub
        End If

        ConvertValuesToBaseUnits()
        Mode = UnitMode.BaseUnit
    End Sub

    ''' <summary>
    ''' Helper function that converts quantities from display units to base units
    ''' </summary>
    Protected Function ConvertQuantityToBaseUnits(ByVal qty As Double) As Double
        If qty = Double.MinValue OrElse _
            ConversionRate = 0 Then
            Return qty
        Else
            ' Inverse of the display conversion: qty 10 at rate 2.5 becomes 4 again.
            Return qty / ConversionRate
        End If
    End Function
    Protected Function ConvertQuantityToBaseUnits(ByVal qty As Decimal) As Decimal
        If qty = Decimal.MinValue OrElse _
            ConversionRate = 0 Then
            Return qty
        Else
            Return CType(CType(qty, Double) / ConversionRate, Decimal)
        End If
    End Function
    Protected Function ConvertCostToBaseUnits(ByVal cost As Decimal) As Decimal
        If cost = Decimal.MinValue OrElse _
            ConversionRate = 0 Then
            Return cost
        Else
            Return CType(CType(cost, Double) * ConversionRate, Decimal)
        End If
    End Function
#End Region
End Class 'END CLASS DEFINITION UOMConvertibleBase
