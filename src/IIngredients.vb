''' <summary>
''' Holds a zone and a service type, with a nested enum of ingredient sources.
''' </summary>
Public Interface IIngredients

    Enum IngredientsType
        ItemBOM
        SalesItemRecipe
        SalesItemCombo
    End Enum

    Property ZoneId As Integer
    Property ServiceTypeId As Integer
End Interface
