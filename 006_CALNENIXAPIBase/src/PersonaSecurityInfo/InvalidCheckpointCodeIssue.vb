Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace PersonaSecurityInfo
	''' <summary>
	''' Checking the Checkpoint code exists.
	''' </summary>
	<Serializable()> _
	Public Class InvalidCheckpointCodeIssue
		Inherits IssueBase

		''' <summary>
		''' Raised by callers after a checkpoint lookup finds nothing; this class does not do the
		''' lookup itself.
		''' </summary>
		Public Sub New(ByVal BusinessObject As IBusinessObject)
			MyBase.New(BusinessObject, , IssueSeverityEnum.Error, , , "The Checkpoint you have entered does not exist in the database.")
		End Sub

#Region "Methods..."

		''' <summary>
		''' Get the key for this IIssue object.
		''' </summary>
		''' <param name="BusinessObject"></param>
		''' <returns></returns>
		Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
			' Same key format as the other issues: Guid, full type name, trailing colon.
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidCheckpointCodeIssue).FullName)
		End Function

#End Region
	End Class	' InvalidCheckpointCodeIssue
End Namespace
