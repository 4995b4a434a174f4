''' <summary>
''' Chooses which concrete list to build from an open data reader based on the requested ingredients
''' type. It returns that list viewed as a sequence of IIngredients.
''' </summary>
Public Class IngredientsListFactory
    Public Shared Function CreateIngredientsList( _
      ByVal reader As IDataReader, _
      ByVal type As IIngredients.IngredientsType) As IEnumerable(Of IIngredients)

        Select Case type
            Case IIngredients.IngredientsType.ItemBOM
                Dim ingredients = New ItemBOMList(reader)
                ' Cast is deferred, so each element is converted only when the result is
                ' enumerated, not here.
                Return ingredients.Cast(Of IIngredients)()

            Case IIngredients.IngredientsType.SalesItemRecipe
                Dim ingredients = New SalesItemRecipeList(reader)
                Return ingredients.Cast(Of IIngredients)()

            Case IIngredients.IngredientsType.SalesItemCombo
                Dim ingredients = New SalesItemComboList(reader)
                Return ingredients.Cast(Of IIngredients)()

            ' Any other type value, including an undefined enum value, throws an exception that
            ' names it.
            Case Else
                Throw New NotImplementedException( _
                    String.Format("Ingredients list factory cannot create type [{0}]", type.ToString()))
        End Select
    End Function
End Class
