Option Strict On
Option Explicit On

Imports Microsoft.VisualBasic
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports System.Runtime.Serialization

Namespace MiscellaneousInfo
	Partial Public Class BPAParagraph12
		Inherits CALNENIX.API.Core.BusinessObject
		Implements API.MiscellaneousInfo.IBPAParagraph12
	
#Region "Private Fields"
#End Region 'Private Fields

#Region "Constructors"
#End Region 'Constructors

#Region "Protected Methods"
#End Region 'Protected Methods

#Region "Public Methods"

#End Region 'Public Methods

#Region "Partial Methods"

		Partial Private Sub OnBeforeFill(ByVal doc As object)
		End Sub 

		Partial Private Sub OnAfterFill(ByVal doc As object)
		End Sub 

#End Region 'Partial Methods

#Region "Private Methods"

#End Region 'Private Methods

	End Class 
End Namespace 
