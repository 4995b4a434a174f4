''' <summary>
''' Exposes a failure's text and action details, and lets callers replace its dialog.
''' </summary>
Public Interface IDataAssuranceFailure
    ReadOnly Property Text As String
    ReadOnly Property ActionDialog As String
    ReadOnly Property ActionValue As String
    ReadOnly Property Actionable As Boolean
    Sub OverrideDialog(ByVal dialog As String)
End Interface
