' Extends a generated reviewer expertise record so that changing the expertise code clears the
' expertise subcode value, and a subcode picked under the previous code is not carried over.
Option Strict On
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated
Imports SharedInterfaces = CALNENIX.API.Interfaces


Namespace AbstractInfo
<Serializable()> _
Public Class AbstractReviewerExpertise
	Inherits Generated.AbstractInfo.AbstractReviewerExpertise

#Region " Constructors "

	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection)
		MyBase.New(Container)
	End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub

	Public Sub New(ByVal Schema As ISchema)
		MyBase.New(Schema)
	End Sub

#End Region

	'/ <summary>
	'/ Propertyname: ExpertiseCode
	'/   DataType:   ICode
	'/ </summary>
	Public Overrides Property ExpertiseCode() As ICode
		Get
			Return MyBase.ExpertiseCode
		End Get
		Set(ByVal value As ICode)
			MyBase.ExpertiseCode = value
			' Runs after the base setter has stored the new code, and it runs on every set, even
			' when the same code is assigned again.
			ExpertiseSubcode.ResetCodeValue()
		End Set
	End Property

End Class
End Namespace
