Option Strict On
Option Explicit On

Imports System
Imports Brinofen.Common
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Data
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports System.Reflection

Namespace BaseSystem.PromotionPath

''' <summary>
''' Links a promotion path to an organisational entity by their two IDs. Int64.MinValue in either
''' one marks no value, as in Empty and the defaults.
''' </summary>
<Serializable()> _
Public Class EntityPromotionPath
    Inherits EntityBase

#Region "Properties"
	
	Public Overridable Property PromotionPathID() As System.Int64
        Get
            Return _promotionPathID
        End Get
        Set(ByVal value As System.Int64)
            ' CObj on a Long is never Nothing, so only the Equals test decides. Listeners are
            ' told, and the Items cache is dropped, only on a real change.
            If (CObj(Me._promotionPathID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._promotionPathID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._promotionPathID) Is Nothing) Then
                Me._promotionPathID = value
                _items = Nothing
				OnPropertyChanged("PromotionPathID")
            End If
        End Set
    End Property
    
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _promotionPathID As System.Int64
	
	Public Overridable Property EntityID() As System.Int64
        Get
            Return _entityID
        End Get
        Set(ByVal value As System.Int64)
            If (CObj(Me._entityID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._entityID) Is Nothing) Then
                Me._entityID = value
                _items = Nothing
				OnPropertyChanged("EntityID")
            End If
        End Set
    End Property
    
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _entityID As System.Int64

#End Region

#Region "Constructors"

	''' <summary>
	''' Initializes a new instance of the <see cref="EntityPromotionPath"></see> object.
    ''' This constructor is used by NHibernate.
    ''' </summary>
	Public Sub New()
        MyBase.New()
    End Sub 'New
	
	''' <summary>
	''' Initializes a new instance of the <see cref="EntityPromotionPath"></see> object with supplied values.
    ''' </summary>
	''' <param name="promotionPathID"></param>
	''' <param name="entityID"></param>
	Sub New(ByVal promotionPathID As System.Int64, ByVal entityID As System.Int64)
        MyBase.New()
		
		' Fields are set directly, so no PropertyChanged is raised.
		Me._promotionPathID = promotionPathID
		
		Me._entityID = entityID
		
    End Sub 'New

    ''' <summary>
    ''' Initializes a new instance of the <see cref="EntityPromotionPath"></see> object with supplied values from the <see cref="System.Data.IDataReader"></see>.  
    ''' </summary>
    ''' <param name="reader">Data Reader to initialize object with.</param>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub 'New

    ''' <summary>
    ''' Initializes a new instance of the <see cref="EntityPromotionPath"></see> object with supplied values from the <see cref="System.Data.IDataReader"></see>.  
    ''' </summary>
    ''' <param name="reader">Data Reader to initialize object with.</param>
    ''' <param name="closeAfterRead">True if the DataReader should be closed after mapping, other wise False.  True is the default in <see cref="New(reader as IDataReader)"/></param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()

		' The reader must already be on a row. A missing value takes the Int64.MinValue default
		' passed here.
		_promotionPathID = DataHelper.TryGetValueFromReader(Of System.Int64)(reader, "PromotionPathID", Int64.MinValue)
		_entityID = DataHelper.TryGetValueFromReader(Of System.Int64)(reader, "EntityID", Int64.MinValue)
		
        ' Closing here ends the reader after one row. The list loader passes False to keep
        ' reading.
        If closeAfterRead Then reader.Close()
    End Sub 'New

    ''' <summary>
    ''' Initializes a new instance of the <see cref="EntityPromotionPath"></see> object with supplied values from the <see cref="IDictionary"></see>.  
    ''' </summary>
    ''' <param name="dictionary">Dictionary to initialize object with, the names must match the property names.</param>
    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()
		
		' Keys must match the property names exactly.
		_promotionPathID = DataHelper.TryGetValueFromDictionary(Of System.Int64)(dictionary, "PromotionPathID", Int64.MinValue)
		
		_entityID = DataHelper.TryGetValueFromDictionary(Of System.Int64)(dictionary, "EntityID", Int64.MinValue)
		
    End Sub 'New

    ''' <summary>
    ''' Initializes a new instance of the <see cref="EntityPromotionPath"></see> object by copying the <paramref name="source">EntityPromotionPath</paramref>.
    ''' </summary>
    ''' <param name="source">Object to copy.</param>
    Public Sub New(ByVal source As EntityPromotionPath)
        MyBase.New()
		
		' Copies through the setters, so PropertyChanged fires for each ID that differs from 0.
		Me.PromotionPathID = source.PromotionPathID
		
		Me.EntityID = source.EntityID
		
    End Sub 'New

#End Region

#Region "EntityBase Implementation"

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built on first use and cached. The same dictionary is returned until a setter
            ' changes a value.
            If (_items Is Nothing) Then
                ' Add entity properties to exposed dictionary.
                _items = New Dictionary(Of String, Object)()
                _items.Add("PromotionPathID", _promotionPathID)
				_items.Add("EntityID", _entityID)
			End If
            Return _items
        End Get
    End Property
    Private _items As Dictionary(Of String, Object)

#End Region

#Region "Empty Object Instance"

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As EntityPromotionPath

    ''' <summary>
    ''' Returns an empty instance of <see cref="EntityPromotionPath"></see>.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As EntityPromotionPath
        Get
            ' The same shared instance is returned to every caller once created, so changing it
            ' changes it for all of them.
            If (_empty Is Nothing) Then
                Dim emptyInstance As New EntityPromotionPath()
                With emptyInstance
					.PromotionPathID = Int64.MinValue
					.EntityID = Int64.MinValue
				End With
				_empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region
#Region "PropertyInfo"

    ''' <summary>
    ''' Retrieves PropertyInfoCollection
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim propCol As PropertyInfoCollection = New PropertyInfoCollection
		Dim t As Type = GetType(EntityPromotionPath)
		
		' GetProperty returns Nothing for a misspelled or renamed property, so these strings must
		' follow the property names.
		propCol.Add(t.GetProperty("PromotionPathID"))
		propCol.Add(t.GetProperty("EntityID"))
		
        Return propCol
    End Function ' PropertyInformation

    ''' <summary>
    ''' Retrieves PropertyInfoCollection
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Gives a new collection each call, the same as PropertyInformation.
        Return PropertyInformation()
    End Function ' ReaderPropertyInformation

#End Region
End Class ' EntityPromotionPath

End Namespace
