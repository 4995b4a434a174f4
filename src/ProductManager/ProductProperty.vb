' Holds fifteen values describing one field (FieldName, TableName, DisplayName, Type,
' DefaultValue, flags, ColumnWidth, the Join settings and DisplayOrder) as an EntityBase entity.
' Values arrive through constructors that read a DataRow, an IDataReader, an IDictionary or
' explicit arguments and write the private fields directly, with no change notifications.
' Afterwards each property setter compares old and new values and, on a real change, stores the
' value, clears the cached Items dictionary and raises OnPropertyChanged. Items rebuilds that
' dictionary lazily from the fields, and PropertyInformation exposes the same fifteen properties
' by reflection.
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Collections.Generic
Namespace ProductManager
    ''' <summary>
    ''' Every public property is Overridable, so a subclass that overrides a setter must itself
    ''' clear _items and call OnPropertyChanged, or Items will keep returning stale values.
    ''' </summary>
    <Serializable()> _
    Public Class ProductProperty
        Inherits EntityBase

#Region "Private Fields"
        ''' <summary>
        ''' Nullable so an entity can carry no identifier at all; Empty and a missing column or key
        ''' both leave it as Nothing.
        ''' </summary>
        Private _productPropertyId As Integer?
        Private _fieldName As String
        Private _tableName As String
        Private _displayName As String
        Private _type As String
        Private _defaultValue As String
        Private _required As Boolean
        Private _inline As Boolean
        Private _visible As Boolean
        ''' <summary>
        ''' The row, reader and dictionary constructors and Empty all use Integer.MinValue when no
        ''' width is supplied, so readers of this field see that value, not zero, for an unset
        ''' width.
        ''' </summary>
        Private _columnWidth As Integer
        Private _joinTable As String
        Private _joinIdField As String
        Private _joinIdFieldType As String
        Private _joinDisplayField As String
        ''' <summary>
        ''' Same Integer.MinValue convention as _columnWidth when no order is supplied.
        ''' </summary>
        Private _displayOrder As Integer
#End Region

#Region "Properties"
        Public Overridable Property ProductPropertyId() As Integer?
            Get
                Return _productPropertyId
            End Get
            Set(ByVal value As Integer?)
                ' The explicit HasValue checks are needed because a lifted <> on Integer? yields
                ' Nothing when either side is Nothing, and If treats Nothing as False. Trace: old
                ' Nothing, new 5 hits the first clause; old 5, new 7 hits <>; old 5, new Nothing
                ' gives Nothing from <> but True from the third clause; both Nothing makes every
                ' clause False or Nothing, so no change is raised.
                If (Not _productPropertyId.HasValue AndAlso value.HasValue) OrElse _productPropertyId <> value OrElse (_productPropertyId.HasValue AndAlso Not value.HasValue) Then
                    _productPropertyId = value
                    ' Clearing the cache makes the next Items read rebuild it from the new field
                    ' values; every setter below repeats this step for the same reason.
                    _items = Nothing
                    OnPropertyChanged("ProductPropertyId")
                End If
            End Set
        End Property

        Public Overridable Property FieldName() As String
            Get
                Return _fieldName
            End Get
            Set(ByVal value As String)
                ' Clause order matters: when _fieldName is Nothing and value is not, the first
                ' clause is True and OrElse skips the second, so _fieldName.Equals is never called
                ' on Nothing. Trace: Nothing to "A" passes the first clause, "A" to "B" the
                ' second, "A" to Nothing the third, and Nothing to Nothing passes none, so nothing
                ' is raised.
                If (_fieldName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _fieldName.Equals(value)) OrElse (value Is Nothing AndAlso _fieldName IsNot Nothing) Then
                    _fieldName = value
                    _items = Nothing
                    OnPropertyChanged("FieldName")
                End If
            End Set
        End Property

        Public Overridable Property TableName() As String
            Get
                Return _tableName
            End Get
            Set(ByVal value As String)
                If (_tableName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _tableName.Equals(value)) OrElse (value Is Nothing AndAlso _tableName IsNot Nothing) Then
                    _tableName = value
                    _items = Nothing
                    OnPropertyChanged("TableName")
                End If
            End Set
        End Property

        Public Overridable Property DisplayName() As String
            Get
                Return _displayName
            End Get
            Set(ByVal value As String)
                If (_displayName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _displayName.Equals(value)) OrElse (value Is Nothing AndAlso _displayName IsNot Nothing) Then
                    _displayName = value
                    _items = Nothing
                    OnPropertyChanged("DisplayName")
                End If
            End Set
        End Property

        Public Overridable Property Type() As String
            Get
                Return _type
            End Get
            Set(ByVal value As String)
                ' String.Equals is ordinal and case-sensitive, so changing "Text" to "text" counts
                ' as a change and raises the event, while assigning an identical string raises
                ' nothing.
                If (_type Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _type.Equals(value)) OrElse (value Is Nothing AndAlso _type IsNot Nothing) Then
                    _type = value
                    _items = Nothing
                    OnPropertyChanged("Type")
                End If
            End Set
        End Property

        Public Overridable Property DefaultValue() As String
            Get
                Return _defaultValue
            End Get
            Set(ByVal value As String)
                If (_defaultValue Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _defaultValue.Equals(value)) OrElse (value Is Nothing AndAlso _defaultValue IsNot Nothing) Then
                    _defaultValue = value
                    _items = Nothing
                    OnPropertyChanged("DefaultValue")
                End If
            End Set
        End Property

        Public Overridable Property Required() As Boolean
            Get
                Return _required
            End Get
            Set(ByVal value As Boolean)
                ' Boolean and Integer properties need no null handling, so a plain <> decides
                ' whether the value changed.
                If _required <> value Then
                    _required = value
                    _items = Nothing
                    OnPropertyChanged("Required")
                End If
            End Set
        End Property

        Public Overridable Property Inline() As Boolean
            Get
                Return _inline
            End Get
            Set(ByVal value As Boolean)
                If _inline <> value Then
                    _inline = value
                    _items = Nothing
                    OnPropertyChanged("Inline")
                End If
            End Set
        End Property

        Public Overridable Property Visible() As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                If _visible <> value Then
                    _visible = value
                    _items = Nothing
                    OnPropertyChanged("Visible")
                End If
            End Set
        End Property

        Public Overridable Property ColumnWidth() As Integer
            Get
                Return _columnWidth
            End Get
            Set(ByVal value As Integer)
                ' Reassigning the current width, for example 120 over 120, skips the cache reset
                ' and the event.
                If _columnWidth <> value Then
                    _columnWidth = value
                    _items = Nothing
                    OnPropertyChanged("ColumnWidth")
                End If
            End Set
        End Property

        Public Overridable Property JoinTable() As String
            Get
                Return _joinTable
            End Get
            Set(ByVal value As String)
                If (_joinTable Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _joinTable.Equals(value)) OrElse (value Is Nothing AndAlso _joinTable IsNot Nothing) Then
                    _joinTable = value
                    _items = Nothing
                    OnPropertyChanged("JoinTable")
                End If
            End Set
        End Property

        Public Overridable Property JoinIdField() As String
            Get
                Return _joinIdField
            End Get
            Set(ByVal value As String)
                If (_joinIdField Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _joinIdField.Equals(value)) OrElse (value Is Nothing AndAlso _joinIdField IsNot Nothing) Then
                    _joinIdField = value
                    _items = Nothing
                    OnPropertyChanged("JoinIdField")
                End If
            End Set
        End Property

        Public Overridable Property JoinIdFieldType() As String
            Get
                Return _joinIdFieldType
            End Get
            Set(ByVal value As String)
                If (_joinIdFieldType Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _joinIdFieldType.Equals(value)) OrElse (value Is Nothing AndAlso _joinIdFieldType IsNot Nothing) Then
                    _joinIdFieldType = value
                    _items = Nothing
                    OnPropertyChanged("JoinIdFieldType")
                End If
            End Set
        End Property

        Public Overridable Property JoinDisplayField() As String
            Get
                Return _joinDisplayField
            End Get
            Set(ByVal value As String)
                If (_joinDisplayField Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _joinDisplayField.Equals(value)) OrElse (value Is Nothing AndAlso _joinDisplayField IsNot Nothing) Then
                    _joinDisplayField = value
                    _items = Nothing
                    OnPropertyChanged("JoinDisplayField")
                End If
            End Set
        End Property

        Public Overridable Property DisplayOrder() As Integer
            Get
                Return _displayOrder
            End Get
            Set(ByVal value As Integer)
                If _displayOrder <> value Then
                    _displayOrder = value
                    _items = Nothing
                    OnPropertyChanged("DisplayOrder")
                End If
            End Set
        End Property
#End Region

#Region "Constructors"
        ''' <summary>
        ''' Leaves strings as Nothing, Booleans False and the two Integer fields at 0, unlike the
        ''' other constructors and Empty, which use Integer.MinValue for missing integers.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Assigns fields directly, so constructing an entity raises no PropertyChanged events, and
        ''' _items, still Nothing, is built on first access.
        ''' </summary>
        Public Sub New _
                    (ByVal productPropertyId As Integer?, _
                     ByVal fieldName As String, _
                     ByVal tableName As String, _
                     ByVal displayName As String, _
                     ByVal type As String, _
                     ByVal defaultValue As String, _
                     ByVal required As Boolean, _
                     ByVal inline As Boolean, _
                     ByVal visible As Boolean, _
                     ByVal columnWidth As Integer, _
                     ByVal joinTable As String, _
                     ByVal joinIdField As String, _
                     ByVal joinIdFieldType As String, _
                     ByVal joinDisplayField As String, _
                     ByVal displayOrder As Integer)

            _productPropertyId = productPropertyId
            _fieldName = fieldName
            _tableName = tableName
            _displayName = displayName
            _type = type
            _defaultValue = defaultValue
            _required = required
            _inline = inline
            _visible = visible
            _columnWidth = columnWidth
            _joinTable = joinTable
            _joinIdField = joinIdField
            _joinIdFieldType = joinIdFieldType
            _joinDisplayField = joinDisplayField
            _displayOrder = displayOrder
        End Sub

        Public Sub New(ByVal row As DataRow)
            ' Missing or unreadable columns fall back to the defaults passed here: Nothing for the
            ' id and strings, False for flags, Integer.MinValue for width and order.
            _productPropertyId = DataHelper.TryGetValueFromRow(Of Integer?)(row, "ProductPropertyId", Nothing)
            _fieldName = DataHelper.TryGetValueFromRow(Of String)(row, "FieldName", Nothing)
            _tableName = DataHelper.TryGetValueFromRow(Of String)(row, "TableName", Nothing)
            _displayName = DataHelper.TryGetValueFromRow(Of String)(row, "DisplayName", Nothing)
            _type = DataHelper.TryGetValueFromRow(Of String)(row, "Type", Nothing)
            _defaultValue = DataHelper.TryGetValueFromRow(Of String)(row, "DefaultValue", Nothing)
            _required = DataHelper.TryGetValueFromRow(Of Boolean)(row, "Required", False)
            _inline = DataHelper.TryGetValueFromRow(Of Boolean)(row, "Inline", False)
            _visible = DataHelper.TryGetValueFromRow(Of Boolean)(row, "Visible", False)
            _columnWidth = DataHelper.TryGetValueFromRow(Of Integer)(row, "ColumnWidth", Integer.MinValue)
            _joinTable = DataHelper.TryGetValueFromRow(Of String)(row, "JoinTable", Nothing)
            _joinIdField = DataHelper.TryGetValueFromRow(Of String)(row, "JoinIdField", Nothing)
            _joinIdFieldType = DataHelper.TryGetValueFromRow(Of String)(row, "JoinIdFieldType", Nothing)
            _joinDisplayField = DataHelper.TryGetValueFromRow(Of String)(row, "JoinDisplayField", Nothing)
            _displayOrder = DataHelper.TryGetValueFromRow(Of Integer)(row, "DisplayOrder", Integer.MinValue)
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            ' Closes the reader after reading, so this overload suits results where only the
            ' current record is wanted; the list type uses the two-argument form instead.
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' Reads only the reader's current record, so the caller must already have called Read
            ' and positioned it on a row.
            _productPropertyId = DataHelper.TryGetValueFromReader(Of Integer?)(reader, "ProductPropertyId", Nothing)
            _fieldName = DataHelper.TryGetValueFromReader(Of String)(reader, "FieldName", Nothing)
            _tableName = DataHelper.TryGetValueFromReader(Of String)(reader, "TableName", Nothing)
            _displayName = DataHelper.TryGetValueFromReader(Of String)(reader, "DisplayName", Nothing)
            _type = DataHelper.TryGetValueFromReader(Of String)(reader, "Type", Nothing)
            _defaultValue = DataHelper.TryGetValueFromReader(Of String)(reader, "DefaultValue", Nothing)
            _required = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "Required", False)
            _inline = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "Inline", False)
            _visible = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "Visible", False)
            _columnWidth = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ColumnWidth", Integer.MinValue)
            _joinTable = DataHelper.TryGetValueFromReader(Of String)(reader, "JoinTable", Nothing)
            _joinIdField = DataHelper.TryGetValueFromReader(Of String)(reader, "JoinIdField", Nothing)
            _joinIdFieldType = DataHelper.TryGetValueFromReader(Of String)(reader, "JoinIdFieldType", Nothing)
            _joinDisplayField = DataHelper.TryGetValueFromReader(Of String)(reader, "JoinDisplayField", Nothing)
            _displayOrder = DataHelper.TryGetValueFromReader(Of Integer)(reader, "DisplayOrder", Integer.MinValue)

            ' When False, the caller keeps the reader open and can call Read again for the next
            ' record.
            If closeAfterRead Then reader.Close()
        End Sub

        Public Sub New(ByVal dictionary As IDictionary)
            _productPropertyId = DataHelper.TryGetValueFromDictionary(Of Integer?)(dictionary, "ProductPropertyId", Nothing)
            ' Missing string keys default to String.Empty here but to Nothing in the row and
            ' reader constructors, so the same absent value compares differently against Is
            ' Nothing depending on which constructor built the entity.
            _fieldName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FieldName", [String].Empty)
            _tableName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TableName", [String].Empty)
            _displayName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DisplayName", [String].Empty)
            _type = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Type", [String].Empty)
            _defaultValue = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DefaultValue", [String].Empty)
            _required = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "Required", False)
            _inline = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "Inline", False)
            _visible = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "Visible", False)
            _columnWidth = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ColumnWidth", Integer.MinValue)
            _joinTable = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "JoinTable", [String].Empty)
            _joinIdField = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "JoinIdField", [String].Empty)
            _joinIdFieldType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "JoinIdFieldType", [String].Empty)
            _joinDisplayField = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "JoinDisplayField", [String].Empty)
            _displayOrder = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "DisplayOrder", Integer.MinValue)
        End Sub
#End Region

#Region "Override Functions"
        ''' <summary>
        ''' Cached snapshot of the fields, reset to Nothing by every setter and filled on demand by
        ''' Items.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
        ''' <summary>
        ''' Keeps the computed dictionary out of XML output, since XmlSerializer does not handle
        ''' Dictionary types.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' The dictionary is rebuilt only after a setter has cleared the cache or on first
                ' access, so repeated reads between changes return the same instance.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)

                    ' Keys match the property names and follow the order used by
                    ' PropertyInformation, so renaming a property means updating both lists.
                    _items.Add("ProductPropertyId", _productPropertyId)
                    _items.Add("FieldName", _fieldName)
                    _items.Add("TableName", _tableName)
                    _items.Add("DisplayName", _displayName)
                    _items.Add("Type", _type)
                    _items.Add("DefaultValue", _defaultValue)
                    _items.Add("Required", _required)
                    _items.Add("Inline", _inline)
                    _items.Add("Visible", _visible)
                    _items.Add("ColumnWidth", _columnWidth)
                    _items.Add("JoinTable", _joinTable)
                    _items.Add("JoinIdField", _joinIdField)
                    _items.Add("JoinIdFieldType", _joinIdFieldType)
                    _items.Add("JoinDisplayField", _joinDisplayField)
                    _items.Add("DisplayOrder", _displayOrder)
                End If

                ' Entries hold the field values as they were at build time; editing this
                ' dictionary does not write back to the fields, and the next rebuild replaces
                ' those edits.
                Return _items
            End Get
        End Property
#End Region

#Region "Empty/Null Object"
        ''' <summary>
        ''' Built on first use and then shared by every caller of Empty.
        ''' </summary>
        Private Shared _empty As ProductProperty

        Public Shared ReadOnly Property Empty() As ProductProperty
            Get
                ' Because one instance is shared, setting a property on the object returned by
                ' Empty changes what every later caller receives.
                If _empty Is Nothing Then
                    _empty = New ProductProperty
                    With _empty
                        ' Assigned through the setters, so each value that differs from the
                        ' constructor defaults raises OnPropertyChanged; ProductPropertyId and the
                        ' False flags already match the defaults, so they raise nothing.
                        .ProductPropertyId = Nothing
                        .FieldName = [String].Empty
                        .TableName = [String].Empty
                        .DisplayName = [String].Empty
                        .Type = [String].Empty
                        .DefaultValue = [String].Empty
                        .Required = False
                        .Inline = False
                        .Visible = False
                        ' Matches the Integer.MinValue used by the data constructors, so an empty
                        ' entity and one read without a width agree.
                        .ColumnWidth = Integer.MinValue
                        .JoinTable = [String].Empty
                        .JoinIdField = [String].Empty
                        .JoinIdFieldType = [String].Empty
                        .JoinDisplayField = [String].Empty
                        .DisplayOrder = Integer.MinValue
                    End With
                End If

                Return _empty
            End Get
        End Property

#End Region

#Region "Property Information"
        ''' <summary>
        ''' Each call builds a new collection from reflection in the same fifteen-property order as
        ''' Items.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim myPropertyInfo As New PropertyInfoCollection
            Dim myType As System.Type
            myType = GetType(ProductProperty)
            ' Type.GetProperty returns Nothing for a name with no matching public property, so a
            ' renamed property would add Nothing here instead of failing at compile time.
            myPropertyInfo.Add(myType.GetProperty("ProductPropertyId"))
            myPropertyInfo.Add(myType.GetProperty("FieldName"))
            myPropertyInfo.Add(myType.GetProperty("TableName"))
            myPropertyInfo.Add(myType.GetProperty("DisplayName"))
            myPropertyInfo.Add(myType.GetProperty("Type"))
            myPropertyInfo.Add(myType.GetProperty("DefaultValue"))
            myPropertyInfo.Add(myType.GetProperty("Required"))
            myPropertyInfo.Add(myType.GetProperty("Inline"))
            myPropertyInfo.Add(myType.GetProperty("Visible"))
            myPropertyInfo.Add(myType.GetProperty("ColumnWidth"))
            myPropertyInfo.Add(myType.GetProperty("JoinTable"))
            myPropertyInfo.Add(myType.GetProperty("JoinIdField"))
            myPropertyInfo.Add(myType.GetProperty("JoinIdFieldType"))
            myPropertyInfo.Add(myType.GetProperty("JoinDisplayField"))
            myPropertyInfo.Add(myType.GetProperty("DisplayOrder"))
            Return myPropertyInfo
        End Function

        ''' <summary>
        ''' Returns the same set as PropertyInformation; CreateReader in the list type uses it to
        ''' describe the reader's properties.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

#End Region

    End Class

End Namespace
