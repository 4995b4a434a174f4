' Groups the recipe items and recipe classes of one sales-item recipe into a single import record,
' whose validity combines the results of its children. Validate reads each child's IsValid, which
' makes the child validate itself, and copies the errors of failing children into this record's
' list. IsValid runs Validate once and caches the result. PropertyChangedHandler clears that
' result when it handles PropertyChanged or when a list setter calls it directly. RecordNumber is
' pushed down only to the children present when it is set, so the lists should be assigned first.
#Region " SalesItemRecipeImport Class "

<Serializable()> _
Public Class SalesItemRecipeImport

    Inherits Brinofen.Common.Domain.EntityBase
    Implements IImportable

    Private _fieldCountCorrect As Boolean = True
    Private _recordImported As Boolean = False
    Private _recordNumber As Integer

    Private _validationErrors As New MxEventList
    Private _validator As IValidator
    Private _isValid As Boolean
    Private _hasBeenValidated As Boolean = False

    ''' <summary>
    ''' Either list may be Nothing; Validate fails the record only when both are.
    ''' </summary>
    Private _recipeItems As RecipeItemImportList = Nothing
    Private _recipeClasses As RecipeClassImportList = Nothing

    Public Property RecipeItems() As RecipeItemImportList
        Get
            Return Me._recipeItems
        End Get
        Set(ByVal value As RecipeItemImportList)
            Me._recipeItems = value
            ' Calls the handler directly instead of raising PropertyChanged. Validation is reset,
            ' but no change notification goes out.
            Me.PropertyChangedHandler(Me, EventArgs.Empty)
        End Set
    End Property

    Public Property RecipeClasses() As RecipeClassImportList
        Get
            Return Me._recipeClasses
        End Get
        Set(ByVal value As RecipeClassImportList)
            Me._recipeClasses = value
            Me.PropertyChangedHandler(Me, EventArgs.Empty)
        End Set
    End Property


#Region " Validation "

    Private Sub Validate()

        Me._isValid = True

        ' Lists that are empty but not Nothing pass this check, giving a valid record with no
        ' children.
        If RecipeItems Is Nothing And RecipeClasses Is Nothing Then
            Me._isValid = False
            _validationErrors.Add( _
                New MxEvent( _
                    MxEvent.EventType.FatalEvent, _
                    String.Format("Import Record #{0} : Missing Sales Item Recipes", Me.RecordNumber)))
        Else

            If RecipeItems IsNot Nothing Then
                For Each item As RecipeItemImport In RecipeItems
                    ' Reading item.IsValid runs the child's own Validate if needed. Its events are
                    ' added here and also stay in the child's list, so the same MxEvent objects
                    ' appear in both.
                    If Not item.IsValid Then
                        Me._isValid = False
                        For Each [event] As MxEvent In item.ValidationErrors
                            _validationErrors.Add([event])
                        Next
                    End If
                Next
            End If
            If RecipeClasses IsNot Nothing Then
                For Each recipeClass As RecipeClassImport In RecipeClasses
                    If Not recipeClass.IsValid Then
                        Me._isValid = False
                        For Each [event] As MxEvent In recipeClass.ValidationErrors
                            _validationErrors.Add([event])
                        Next
                    End If
                Next
            End If
        End If

        ' The cached result does not follow later changes inside a child. Only a change to this
        ' record or replacing a list resets it.
        Me._hasBeenValidated = True

    End Sub

    Public ReadOnly Property IsValid() As Boolean Implements IImportable.IsValid
        Get
            If Not Me._hasBeenValidated Then Me.Validate()
            Return Me._isValid
        End Get
    End Property

    <Xml.Serialization.XmlIgnore()> _
    Public Property ExternalValidator() As IValidator Implements IImportable.ExternalValidator
        Get
            Return Me._validator
        End Get
        Set(ByVal Value As IValidator)
            Me._validator = Value
        End Set
    End Property

    Public ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
        Get
            Return Me._validationErrors
        End Get
    End Property

    Private Sub PropertyChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PropertyChanged

        Me._hasBeenValidated = False
        Me._validationErrors.Clear()

    End Sub

#End Region

    ''' <summary>
    ''' Hashes the XML serialization of the whole record with SHA-1, so records with identical
    ''' serialized content get the same hash. Members marked XmlIgnore add nothing to it. Any
    ''' exception during serializing or hashing returns String.Empty instead of propagating.
    ''' </summary>
    Public ReadOnly Property RecordHash() As String
        Get
            Try
                Return _
                    Brinofen.Common.Security.Hash.SHA1HashStringForUTF8String( _
                        New Brinofen.Common.Serialization.SerializationHelper().SerializeToXmlDocument(Of SalesItemRecipeImport)(Me).InnerXml _
                    )
            Catch e As Exception
                Return String.Empty
            End Try
        End Get
    End Property


    Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return _fieldCountCorrect
        End Get
        Set(ByVal value As Boolean)
            _fieldCountCorrect = value
        End Set
    End Property

    Public Function GetEntityID() As System.Nullable(Of Long) Implements IImportable.GetEntityID

        ' Returns Nothing on every call; this record carries no entity ID of its own.
        Return Nothing

    End Function

    ''' <summary>
    ''' Identified by record number, for example 'Sales Item Recipe Import : 7'.
    ''' </summary>
    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            Dim builder As New Text.StringBuilder()
            builder.Append(String.Format("Sales Item Recipe Import : {0}", Me.RecordNumber))

            Return builder.ToString()
        End Get
    End Property

    Public Property RecordImported() As Boolean Implements IImportable.RecordImported
        Get
            Return Me._recordImported
        End Get
        Set(ByVal value As Boolean)
            Me._recordImported = value
        End Set
    End Property

    <Xml.Serialization.XmlIgnore()> _
    Public Property Translations() As System.Collections.Generic.Dictionary(Of String, String) Implements IImportable.Translations
        Get
            Return New Generic.Dictionary(Of String, String)
        End Get
        Set(ByVal value As System.Collections.Generic.Dictionary(Of String, String))
            'do nothing
        End Set
    End Property

    Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
        Get
            Return Me._recordNumber
        End Get
        Set(ByVal value As Integer)
            ' set record number
            Me._recordNumber = value

            ' Children added to the lists later keep their own number until RecordNumber is
            ' assigned again.
            If RecipeItems IsNot Nothing Then
                For Each rItem As RecipeItemImport In RecipeItems
                    rItem.RecordNumber = value
                Next
            End If

            If RecipeClasses IsNot Nothing Then
                For Each rClass As RecipeClassImport In RecipeClasses
                    rClass.RecordNumber = value
                Next
            End If

        End Set
    End Property

#Region " Private Members "

    Private _salesItemRecipe As String
    Private Shared _empty As SalesItemRecipeImport

#End Region

#Region " Public Properties "

    Public Overridable Property SalesItemRecipe() As String
        Get
            Return _salesItemRecipe
        End Get
        Set(ByVal Value As String)
            ' VB string comparison treats Nothing and String.Empty as equal, so switching between
            ' them raises no change notification.
            ' The cache is cleared even when the value did not change.
            Me._items = Nothing
            If _salesItemRecipe <> Value Then
                _salesItemRecipe = Value
                OnPropertyChanged("SalesItemRecipe")
            End If
        End Set
    End Property

#End Region

#Region " Constructors "

    Public Sub New()

        ' nothing to do here

    End Sub

    Public Sub New( _
        ByVal salesItemRecipe As String _
    )

        _salesItemRecipe = salesItemRecipe

    End Sub

    ''' <summary>
    ''' Reads only SalesItemRecipe. Both lists stay Nothing, so the record fails validation until
    ''' one is assigned. The reader is closed unless closeAfterRead is False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

        _salesItemRecipe = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "SalesItemRecipe", Nothing)

        If closeAfterRead Then reader.Close()

    End Sub

    ''' <summary>
    ''' A missing key falls back to String.Empty, where the reader constructor uses Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        _salesItemRecipe = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "SalesItemRecipe", String.Empty)

    End Sub

    ''' <summary>
    ''' Copies only SalesItemRecipe; the lists, RecordNumber and validation state are not carried
    ''' over.
    ''' </summary>
    Public Sub New(ByVal source As SalesItemRecipeImport)

        Me.SalesItemRecipe = source.SalesItemRecipe

    End Sub

#End Region

#Region " Items Dictionary "

    Private _items As Generic.Dictionary(Of String, Object)

    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Holds only SalesItemRecipe; the child lists are not part of this snapshot.
            If _items Is Nothing Then

                _items = New System.Collections.Generic.Dictionary(Of String, Object)


                ' put all the members in the items collection

                _items.Add("SalesItemRecipe", _salesItemRecipe)

            End If
            Return _items
        End Get
    End Property

#End Region

#Region " Empty Property "
    ''' <summary>
    ''' Every caller receives this one instance. Its lists are Nothing, so it fails Validate.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As SalesItemRecipeImport
        Get
            If _empty Is Nothing Then
                _empty = New SalesItemRecipeImport

                With _empty

                    .SalesItemRecipe = String.Empty

                End With
            End If

            Return _empty
        End Get
    End Property
#End Region

#Region "Property Information"
    ''' <summary>
    ''' Only SalesItemRecipe is listed; RecipeItems and RecipeClasses are left out.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim coll As New RENVATEC.Utilities.PropertyInfoCollection
        Dim type As System.Type = GetType(SalesItemRecipeImport)

        coll.Add(type.GetProperty("SalesItemRecipe"))

        Return coll
    End Function

    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class

#End Region
