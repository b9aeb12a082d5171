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

		''' <summary>
		''' Single row of the BPAParagraph12S list.
		''' </summary>
		Public Sub New()
			MyBase.New
		End Sub 

		Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub 

		''' <summary>
		''' Deserialization constructor; the stored state goes to the base object.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub 

#End Region 'Constructors

#Region "Protected Methods"

		Protected Overrides Sub InitializeClass()
			' The default name applies only when none was passed to the (Name, ParentObject)
			' constructor.
			If Me.Name.Length = 0 Then Me.Name = "BPAParagraph12"
			CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.MiscellaneousInfo
			' Registers the same list and item interfaces as BPAParagraph12S, so an item and its
			' list resolve to the same concrete types.
			_ListInterface = GetType(API.MiscellaneousInfo.IBPAParagraph12S)
			_ListType = App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(API.MiscellaneousInfo.IBPAParagraph12)
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)
		End Sub 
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
