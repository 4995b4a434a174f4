''' <summary>
''' Holds an ingredients list together with a default-only flag and the ingredients type it belongs
''' to. It does no loading or checking itself, so the caller must supply and keep the three values
''' consistent. The constructor sets all three, and the properties read or replace each one
''' independently.
''' </summary>
Public Class IngredientsCache
#Region "Declarations"
    ''' <summary>
    ''' The only constructor always overwrites this, so the True initialiser never survives
    ''' construction.
    ''' </summary>
    Private _defaultOnly As Boolean = True
    Private _ingredientsList As IEnumerable(Of IIngredients)
    Private _ingredientsCacheType As IIngredients.IngredientsType
#End Region

#Region "Constructors"
    Public Sub New( _
      ByVal defaultOnly As Boolean, _
      ByVal ingredientsList As IEnumerable(Of IIngredients), _
      ByVal ingredientsCacheType As IIngredients.IngredientsType)

        _defaultOnly = defaultOnly
        ' Keeps the caller's reference rather than a copy, so a lazy query is re-run on each
        ' enumeration.
        _ingredientsList = ingredientsList
        _ingredientsCacheType = ingredientsCacheType
    End Sub
#End Region

#Region "Properties"
    Public Property DefaultOnly() As Boolean
        Get
            Return _defaultOnly
        End Get
        Set(ByVal value As Boolean)
            _defaultOnly = value
        End Set
    End Property

    Public Property IngredientsList() As IEnumerable(Of IIngredients)
        Get
            Return _ingredientsList
        End Get
        Set(ByVal value As IEnumerable(Of IIngredients))
            ' Does not update IngredientsCacheType, so assigning another type's list leaves the
            ' two mismatched.
            _ingredientsList = value
        End Set
    End Property

    Public Property IngredientsCacheType() As IIngredients.IngredientsType
        Get
            Return _ingredientsCacheType
        End Get
        Set(ByVal value As IIngredients.IngredientsType)
            _ingredientsCacheType = value
        End Set
    End Property
#End Region
End Class
