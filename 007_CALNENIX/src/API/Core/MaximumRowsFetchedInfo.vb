' Defines a serializable warning-severity issue tied to a business object collection, built
' entirely through the IssueBase constructor with fixed arguments.
Imports CALNENIX.API.Core.Validation

Namespace API.Core
	Namespace Validation

		<Serializable()> Public Class MaximumRowsFetchedInfo
			Inherits IssueBase

			Sub New(ByVal BusinessObjectCollection As BusinessObjectCollection)
				MyBase.New(Nothing, "", IssueSeverityEnum.Warning, BusinessObjectCollection, False, "This collection ")
			End Sub
		End Class


	End Namespace
End Namespace
