Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

Namespace DALSAVEX
    ''' <summary>
    ''' A deposit transaction whose defaults are "N/A" for BagID, 0 for Amount and -1 for ShellUser.
    ''' The field initializers, the reader and dictionary constructors and Empty all use these same
    ''' values and must be changed together.
    ''' </summary>
    <Serializable()> _
    Public Class DepositTransaction
        Inherits EntityBase


#Region " Fields "
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _bagID As String = "N/A"
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _amount As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _shellUser As Long = -1
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transactionDate As DateTime
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As DepositTransaction
        Private _items As Dictionary(Of String, Object)
#End Region

#Region " Properties "

        Public Overridable Property BagID() As String
            Get
                Return _bagID
            End Get
            Set(ByVal value As String)
                ' A Nothing on either side is handled without calling Equals on a null field.
                ' Non-null strings compare ordinally and case-sensitively, so "a1" to "A1" counts
                ' as a change.
                If (_bagID Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _bagID.Equals(value)) OrElse (value Is Nothing AndAlso _bagID IsNot Nothing)) Then
                    _bagID = value
                    ' The cache is cleared before the event is raised, so a PropertyChanged handler
                    ' that reads Items sees the new values.
                    _items = Nothing
                    OnPropertyChanged("BagID")
                End If
            End Set
        End Property

        Public Overridable Property Amount() As Decimal
            Get
                Return _amount
            End Get
            Set(ByVal value As Decimal)
                ' A boxed Decimal is never Nothing, so only the Equals test matters. Decimal
                ' equality ignores scale, so setting 1.00 over 1.0 raises no event and keeps 1.0.
                If (CObj(_amount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _amount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_amount) IsNot Nothing)) Then
                    _amount = value
                    _items = Nothing
                    OnPropertyChanged("Amount")
                End If
            End Set
        End Property

        Public Overridable Property ShellUser() As Long
            Get
                Return _shellUser
            End Get
            Set(ByVal value As Long)
                If (CObj(_shellUser) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _shellUser.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_shellUser) IsNot Nothing)) Then
                    _shellUser = value
                    _items = Nothing
                    OnPropertyChanged("ShellUser")
                End If
            End Set
        End Property

        Public Overridable Property TransactionDate() As DateTime
            Get
                Return _transactionDate
            End Get
            Set(ByVal value As DateTime)
                If (CObj(_transactionDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _transactionDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionDate) IsNot Nothing)) Then
                    _transactionDate = value
                    _items = Nothing
                    OnPropertyChanged("TransactionDate")
                End If
            End Set
        End Property

#End Region

#Region " Constructor(s) "

        ''' <summary>
        ''' The default constructor.  
        ''' </summary>
        ''' <remarks>
        ''' This constructor should not be used when creating a new instance of DepositTransaction.
        ''' The New method should be used instead which creates an instance with the appropriate
        ''' default values.
        ''' </remarks>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' A constructor used when creating a new instance of DepositTransaction.  
        ''' </summary>
        ''' <remarks>
        ''' This constructor is prefered over calling the default constructor 
        ''' without any nitial object values.
        ''' </remarks>
        Public Sub New(ByVal bagID As String, ByVal amount As Decimal, _
            ByVal shellUser As Long, ByVal transactionDate As Date)

            ' Fields are assigned directly, so no PropertyChanged is raised while constructing.
            MyBase.New()

            'initialize fields
            Me._bagID = bagID
            Me._amount = amount
            Me._shellUser = shellUser
            Me._transactionDate = transactionDate

        End Sub

        ''' <summary>
        ''' Constructor that takes in a IDataReader.  Calls the other 
        ''' constructor with a IDataReader and set closeAfterRead Boolean
        ''' to True.
        ''' </summary>
        ''' <param name="reader"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Constructor that takes in a IDataReader and closeAfterRead.
        ''' </summary>
        ''' <param name="reader">IDataReader</param>
        ''' <param name="closeAfterRead">closed after read indicator</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            'initialize fields with data from reader

            'safely try to get value from reader, returns default 
            'if there is issue getting it
            Me._bagID = DataHelper.TryGetValueFromReader(reader, "BagID", "N/A")
            ' The reader must already be positioned on a row; this constructor reads the current
            ' row and never calls Read.
            Me._amount = DataHelper.TryGetValueFromReader(reader, "Amount", 0D)
            Me._shellUser = DataHelper.TryGetValueFromReader(reader, "ShellUser", -1L)
            ' A missing TransactionDate leaves DateTime's default value, which matches the field
            ' default and Empty.
            Me._transactionDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "TransactionDate", Nothing)
            ' Closing is unconditional here, so the one-argument constructor leaves the reader
            ' closed after a single row.
            If (closeAfterRead) Then
                reader.Close()
            End If
        End Sub


        ''' <summary>
        ''' Constructor that takes in a IDictionary object wich has members
        ''' and values for all the properties in a DepositTransaction.
        ''' </summary>
        ''' <param name="dictionary">IDictionary</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal dictionary As IDictionary)
            'safely try to get value from dictionary using key, returns default 
            'if there is issue getting it
            Me._bagID = DataHelper.TryGetValueFromDictionary(dictionary, "BagID", "N/A")
            ' Keys are the property names, the same ones Items produces.
            Me._amount = DataHelper.TryGetValueFromDictionary(dictionary, "Amount", 0D)
            Me._shellUser = DataHelper.TryGetValueFromDictionary(dictionary, "ShellUser", -1L)
            Me._transactionDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "TransactionDate", Nothing)
        End Sub
#End Region

#Region " Methods "
        ''' <summary>
        ''' Returns a dictionary of key/value pairs representing the members and 
        ''' values for all the properties in the class.
        ''' </summary>
        ''' <value></value>
        ''' <returns>Dictionary(Of [String], Object)</returns>
        ''' <remarks></remarks>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Built lazily and kept until a setter reports a change. Callers share this one
                ' dictionary, so entries written into it are not copied back to the fields.
                If (_items Is Nothing) Then
                    Me._items = New Dictionary(Of String, Object)

                    'load the dictionary
                    Me._items.Add("BagID", Me._bagID)
                    Me._items.Add("Amount", Me._amount)
                    Me._items.Add("ShellUser", Me._shellUser)
                    Me._items.Add("TransactionDate", Me._transactionDate)
                End If
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' Returns an instance of DepositTransaction in which all the properties
        ''' are set to their default values.  This can be helpful when needing to 
        ''' compare values of property to the default value for the property.
        ''' </summary>
        ''' <value></value>
        ''' <returns>DepositTransaction</returns>
        ''' <remarks></remarks>
        Public Shared ReadOnly Property Empty() As DepositTransaction
            Get
                ' Every caller gets this one shared instance, so changing a property on it changes
                ' the baseline for all comparisons against Empty.
                If (_empty Is Nothing) Then
                    ' The assignments below equal the field defaults, so the setters find no
                    ' change and raise no events.
                    _empty = New DepositTransaction()
                    _empty.BagID = "N/A"
                    _empty.Amount = 0
                    _empty.ShellUser = -1
                    _empty.TransactionDate = Nothing
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Returns a collecton of PropertyInfo objects which represent 
        ''' the properites for the current business object. 
        ''' </summary>
        ''' <returns>PropertyInfoCollection</returns>
        ''' <remarks></remarks>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim result As New PropertyInfoCollection
            With GetType(DepositTransaction)
                ' GetProperty returns Nothing for a name that matches no public property, so these
                ' strings must follow any property rename. The order of these calls sets the
                ' column order of readers built from ReaderPropertyInformation.
                result.Add(.GetProperty("BagID"))
                result.Add(.GetProperty("Amount"))
                result.Add(.GetProperty("ShellUser"))
                result.Add(.GetProperty("TransactionDate"))
            End With
            Return result
        End Function

        ''' <summary>
        ''' Returns the property info for the class represented 
        ''' through a reader wrapper.
        ''' </summary>
        ''' <returns>PropertyInfoCollection</returns>
        ''' <remarks></remarks>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' Reader columns are exactly the PropertyInformation set, in the same order.
            Return PropertyInformation()
        End Function

#End Region

    End Class
End Namespace
