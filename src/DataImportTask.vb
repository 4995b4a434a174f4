' Adds run-time state to the import task entity: the file being processed, its directory, its
' status and a list of DataImportXSLT entries. These plain properties neither clear the Items
' cache nor call OnPropertyChanged, and Items, PropertyInformation and the copy constructor leave
' them out.
Option Strict On

Imports Brinofen.Common.Domain
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

<Serializable()> _
Partial Public Class DataImportTask
    Inherits Brinofen.Common.Domain.EntityBase

#Region "Private Variables"
    Private _instanceFilename As String
    Private _instanceDirectory As String
    Private _instanceImportStatus As DataImportFileStatus
    Private _dataImportXSLTList As List(Of DataImportXSLT)
#End Region

#Region "Public Properties"

    Public Property InstanceFilename() As String
        Get
            Return _instanceFilename
        End Get
        Set(ByVal value As String)
            _instanceFilename = value
        End Set
    End Property

    Public Property InstanceDirectory() As String
        Get
            Return _instanceDirectory
        End Get
        Set(ByVal value As String)
            _instanceDirectory = value
        End Set
    End Property

    Public Property InstanceImportStatus() As DataImportFileStatus
        Get
            Return _instanceImportStatus
        End Get
        Set(value As DataImportFileStatus)
            _instanceImportStatus = value
        End Set
    End Property

    ''' <summary>
    ''' The list is stored by reference as assigned and stays Nothing until a caller sets it.
    ''' </summary>
    Public Property DataImportXSLTList() As List(Of DataImportXSLT)
        Get
            Return _dataImportXSLTList
        End Get
        Set(ByVal value As List(Of DataImportXSLT))
            _dataImportXSLTList = value
        End Set
    End Property


    ''' <summary>
    ''' Stored as Byte with implicit numbering, so All is 0, Unprocessed 1 and Processed 2.
    ''' EnumDescription gives each member its display text.
    ''' </summary>
    Public Enum DataImportFileStatus As Byte
        <EnumDescription("All")> All = 0
        <EnumDescription("Ready for Processing")> Unprocessed
        <EnumDescription("Failed")> Processed
    End Enum

#End Region

End Class
