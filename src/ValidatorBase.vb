' Base for validators: keeps a per-field directive collection that subclasses query through the
' helper methods while they implement Validate.
Imports System.Text
Imports System.Text.RegularExpressions

Public MustInherit Class ValidatorBase
	Implements IValidator
	
	Private _validationDirective As New ValidationDirectiveCollection
	
	MustOverride Function Validate(ByVal target As IValidatable) As Boolean  Implements IValidator.Validate
	
	Public Property ValidationDirective() As ValidationDirectiveCollection Implements IValidator.ValidationDirective
		Get
			Return _validationDirective
		End Get
		Set(ByVal value As ValidationDirectiveCollection)
			_validationDirective = value
		End Set
	End Property
	
	Overridable Sub PerformAction(ByVal target As IValidatable, ByVal directive As String) Implements IValidator.PerformAction
		'nothing at this time
	End Sub
	
	''' <summary>
	''' Strips braces from the directive, parses the rest as a length, and compares that prefix of
	''' strA with strB: "{3}" with "abcdef" and "abc" gives True. An unparsable directive leaves the
	''' length at 0, so only an empty strB matches. A length beyond strA's makes Substring throw.
	''' </summary>
	Public Function MatchStringWithDirective(ByVal strA As String, ByVal strB As String, ByVal Directive As String) As Boolean
		Dim number As Integer = 0
		Int32.TryParse(Global.System.Text.RegularExpressions.Regex.Replace(Directive, "[\{\}]", ""), number)
		If strA.Substring(0, number) = strB Then
			Return True
		Else
			Return False
		End If
	End Function
	
	Public Function CheckFieldDirective(ByVal fieldName As String, ByVal directive As String) As Boolean Implements IValidator.CheckFieldDirective
		If Me.ValidationDirective.Contains(fieldName) Then
			Return Me.ValidationDirective(fieldName).Directive.Contains(directive)
		End If
		Return False
	End Function

	''' <summary>
	''' Returns Nothing when the field has no entry or its directive lacks the given text.
	''' </summary>
	Public Function CheckFieldDirectiveExtendedValue(ByVal fieldName As String, ByVal directive As String) As String Implements IValidator.CheckFieldDirectiveExtendedValue
		If Me.ValidationDirective.Contains(fieldName) AndAlso Me.ValidationDirective(fieldName).Directive.Contains(directive) Then
			Return Me.ValidationDirective(fieldName).ExtendedValue
		End If
		Return Nothing
	End Function
End Class
