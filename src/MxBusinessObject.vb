' Abstract serializable base for the XSLT business objects here, adding nothing beyond
' EntityBase's protected constructor.
Imports System.Xml.Schema
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain


<Serializable()> _
Public MustInherit Class MxBusinessObject
	Inherits EntityBase
	
	#Region "Constructors"
	Protected Sub New()
		MyBase.New()
	End Sub

	#End Region

End Class
