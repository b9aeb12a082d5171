Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo

	<Serializable()> _
	Public Class CustomerVolunteerServiceHistories
		Inherits CALNENIX.API.Generated.CustomerInfo.CustomerVolunteerServiceHistories

#Region " Constructors "

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region

#Region " Validation Logic "

		Protected Overrides Function Validate() As Boolean
			Return MyBase.Validate()
		End Function

#End Region

#Region "Volunteer Service Date methods"
		''' 
		''' Ensures that every volunteer history record except for the first has an end date of the 
		''' start date of the previous history record (the next one in the list) minus one day.
		''' Can assume that start date is always set, because client UI requires that, but end date
		''' is optional.
		''' 
		Private Sub UpdateServiceEndDates()
			Dim i As Integer
			' Nothing is recalculated when the dataset has no pending changes.
			If Me.Dataset.HasChanges Then
				' sort list in descending order by start date
				Dim sl As List(Of IBusinessObject) = _
				 GetSortedList("ServiceStartDate", System.ComponentModel.ListSortDirection.Descending)
				' If no sorted list comes back, no end dates are set.
				If Not sl Is Nothing Then
					Dim vh As ICustomerVolunteerServiceHistory
					Dim prevStartDate As DateTime
					For i = 0 To sl.Count - 1
						vh = DirectCast(sl(i), ICustomerVolunteerServiceHistory)
						With vh
							' Only an open-ended record (end date Date.MinValue) that has a newer
							' neighbour with a start date gets an end date; existing end dates are
							' kept.
							If Not i = 0 AndAlso prevStartDate > Date.MinValue _
	 AndAlso .ServiceEndDate = Date.MinValue Then
								' A newer record starting on the 1st of a month gives this record
								' an end date on the last day of the previous month.
								.ServiceEndDate = DateAdd(DateInterval.Day, -1, prevStartDate)
								prevStartDate = .ServiceStartDate
							Else
								' prevStartDate always moves to this record's start, so each
								' record is compared only with its immediate newer neighbour.
								prevStartDate = .ServiceStartDate
							End If
						End With
					Next
				End If
			End If
		End Sub

#End Region

	End Class
End Namespace
