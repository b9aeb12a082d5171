' Defines the customer-area validation issues. Each class describes one failed rule on a customer,
' relationship, address detail, communication, activity or generic business object, and pairs a
' constructor with shared GetKey and Assert methods. Validation code calls Assert with the result
' of its check: a true expression adds a new issue instance, and a false one removes the earlier
' issue by the key GetKey builds. Most keys have the form "Guid:TypeFullName:", giving one key per
' object and issue type. Some Assert methods write to a collection the caller passes in, others to
' the object's own ValidationIssues, so the caller decides where most issues live.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core.ValidationIssues
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo
    
    ''' <summary>
    ''' Error issue for a relationship found to duplicate another. It passes subsystem "CUS" and
    ''' number 31 to the base constructor, the same arguments DuplicateEmployeeEmployerRelationIssue
    ''' uses, so both carry identical message arguments.
    ''' </summary>
    <Serializable()> _
    Public Class DuplicateCustomerRelationshipIssue
        Inherits Core.Validation.IssueBase

		Public Sub New(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerRelationship)
			MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "CUS", 31)
		End Sub

        ''' <summary>
        ''' For an object whose Guid prints as G, this yields "G:" followed by the full type name
        ''' and a trailing colon. Assert passes this exact string to Remove, so the trailing colon
        ''' is part of the match.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerRelationship) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DuplicateCustomerRelationshipIssue).FullName)
        End Function

        ''' <summary>
        ''' Calling this on every validation pass keeps the collection in step with the rule: true
        ''' adds an issue for the relationship, false clears the one keyed to its Guid.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal IssuesCollection As Core.Validation.IIssuesCollection, ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerRelationship)
            If Expression = True Then
                IssuesCollection.Add(New DuplicateCustomerRelationshipIssue(BusinessObject))
            Else
                IssuesCollection.Remove(GetKey(BusinessObject))
            End If
        End Sub
		
	End Class

	''' <summary>
	''' Collection-level error that points at no single business object. It is stored in the
	''' collection's own ValidationIssues rather than on any member.
	''' </summary>
	<Serializable()> _
	Public Class InvalidCustomerRelationshipIssue
		Inherits IssueBase

		''' <summary>
		''' The BusinessObjects argument is not passed on: the base receives Nothing as its object
		''' and a fixed message listing the relationship checks to review.
		''' </summary>
		Public Sub New(ByVal BusinessObjects As CALNENIX.API.Core.IBusinessObjectCollection)
			MyBase.New(BusinessObject:=Nothing, AdditionalKey:="", Severity:=Core.Validation.IssueSeverityEnum.Error, Message:="Check the new or modified relationships for duplicate relationship, primary employer, primary contact or primary family contact.")
		End Sub

		''' <summary>
		''' With an empty first segment and no Guid, every call returns the same key, ":" plus the
		''' full type name plus ":", whatever collection is passed. The argument is never read, so
		''' Nothing is accepted here.
		''' </summary>
		Public Shared Function GetKey(ByVal BusinessObjects As CALNENIX.API.Core.IBusinessObjectCollection) As String
			Return String.Format("{0}:{1}:", "", GetType(InvalidCustomerRelationshipIssue).FullName)
		End Function

		''' <summary>
		''' The key is computed before the Nothing check, which works only because GetKey never
		''' reads its argument.
		''' </summary>
		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObjectCollection As IBusinessObjectCollection)
			Dim stKey As String = GetKey(BusinessObjectCollection)
			' When the collection is Nothing, neither branch runs, so no issue is added and none
			' is cleared.
			If BusinessObjectCollection IsNot Nothing Then
				If Expression = True Then
					BusinessObjectCollection.ValidationIssues.Add(New InvalidCustomerRelationshipIssue(BusinessObjectCollection))


				Else
					Dim intCounter As Integer
					' Walks from the last index down to 0, so removing an entry does not shift the
					' positions still to be visited. With three issues at indexes 0 to 2, removing
					' index 2 leaves 0 and 1 where they were.
					For intCounter = (BusinessObjectCollection.ValidationIssues.Count - 1) To 0 Step -1
						' Matches on the simple type name inside each key rather than on GetKey's
						' exact string, so every entry whose key contains that text is removed in
						' one pass.
						If BusinessObjectCollection.ValidationIssues(intCounter).Key.Contains("InvalidCustomerRelationshipIssue") Then
							BusinessObjectCollection.ValidationIssues.Remove(BusinessObjectCollection.ValidationIssues(intCounter).Key)
						End If

					Next

				End If
			End If
		End Sub

	End Class

    ''' <summary>
    ''' Error issue on an address detail whose employee-employer link is a duplicate. Unlike most
    ''' issues here, Assert writes straight into the detail's own ValidationIssues.
    ''' </summary>
    <Serializable()> _
    Public Class DuplicateEmployeeEmployerRelationIssue
        Inherits Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As ICustomerAddressDetail)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "CUS", 31)
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddressDetail) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DuplicateEmployeeEmployerRelationIssue).FullName)
        End Function

        ''' <summary>
        ''' The issue lives on the address detail itself, so the caller does not choose the
        ''' collection. True adds the issue; false removes it by the detail's Guid key.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
            If Expression = True Then
                BusinessObject.ValidationIssues.Add(New DuplicateEmployeeEmployerRelationIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Error issue whose message is the text the caller hands in. This lets one type report any
    ''' upload failure for a related document.
    ''' </summary>
    <Serializable()> _
    Public Class ErrorUploadingRelatedDocumentIssue
		Inherits Core.Validation.IssueBase

		''' <summary>
		''' ErrorMessage fills the message slot that other issues fill with fixed text.
		''' </summary>
		Public Sub New(BusinessObject As IBusinessObject, ErrorMessage As String)
			MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, ErrorMessage)
		End Sub

		Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ErrorUploadingRelatedDocumentIssue).FullName)
		End Function

		''' <summary>
		''' Unlike the other Assert methods, the object comes first and the expression second. The
		''' message is read only on the add path.
		''' </summary>
		Public Shared Sub Assert(ByVal BusinessObject As IBusinessObject, ByVal Expression As Boolean, ByVal ErrorMessage As String)
			If Expression = True Then
				BusinessObject.ValidationIssues.Add(New ErrorUploadingRelatedDocumentIssue(BusinessObject, ErrorMessage))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If
		End Sub

	End Class

    ''' <summary>
    ''' Error on a customer when no address qualifies as primary. The message is fixed text passed
    ''' to the base.
    ''' </summary>
    <Serializable()> _
    Public Class NoGoodPrimaryAddressFoundIssue
        Inherits Core.Validation.IssueBase

        Public Sub New(ByVal Customer As CALNENIX.API.CustomerInfo.ICustomer)
            MyBase.New(Customer, String.Empty, Core.Validation.IssueSeverityEnum.Error, Nothing, False, "No good address was found to be the customer's primary address.")
        End Sub

        Public Shared Function GetKey(ByVal Customer As CALNENIX.API.CustomerInfo.ICustomer) As String
            Return String.Format("{0}:{1}:", Customer.Guid, GetType(NoGoodPrimaryAddressFoundIssue).FullName)
        End Function

        ''' <summary>
        ''' The issue is keyed by the customer's Guid, so clearing it needs the same customer
        ''' instance's Guid that raised it.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal IssuesCollection As Core.Validation.IIssuesCollection, ByVal Customer As CALNENIX.API.CustomerInfo.ICustomer)
            If Expression = True Then
                IssuesCollection.Add(New NoGoodPrimaryAddressFoundIssue(Customer))
            Else
                IssuesCollection.Remove(GetKey(Customer))
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Error on a relationship whose two sides are the same customer. It passes "CUS" and number 39
    ''' to the base.
    ''' </summary>
    <Serializable()> _
    Public Class CustomerCannotHaveRelationshipWithSelfIssue
        Inherits Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerRelationship)
			MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "CUS", 39)
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerRelationship) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CustomerCannotHaveRelationshipWithSelfIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal IssuesCollection As Core.Validation.IIssuesCollection, ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerRelationship)
            If Expression = True Then
                IssuesCollection.Add(New CustomerCannotHaveRelationshipWithSelfIssue(BusinessObject))
            Else
                IssuesCollection.Remove(GetKey(BusinessObject))
            End If
        End Sub


    End Class

    ''' <summary>
    ''' Error on an address detail with inconsistent seasonal dates. The condition found by
    ''' EvaluateErrorCondition is stored on the instance, and the Message override turns it into
    ''' text.
    ''' </summary>
    <Serializable()> _
    Public Class InvalidSeasonalBeginEndDatesIssue

        Inherits IssueBase

        Sub New(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddressDetail, ByRef ErrorCondition As Integer)
            ' Passes number -1 instead of a real message number. The text shown comes from the
            ' Message override below, not from the base.
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "CUS", -1)

            ' Keeps the condition code (1, 2 or 3) so Message can choose its wording after
            ' construction.
            _ErrorCondition = ErrorCondition

        End Sub

        Private _ErrorCondition As Integer = 0
        Private ReadOnly Property ErrorCondition() As Integer
            Get
                Return _ErrorCondition
            End Get
        End Property

        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddressDetail) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidSeasonalBeginEndDatesIssue).FullName)
        End Function

        ''' <summary>
        ''' Reads nullness from SourceRow and compares the typed date properties only once both
        ''' columns hold values. When both are set and the start is not after the end, no Return
        ''' runs, so the function ends with the Integer default 0, the same result as both columns
        ''' being null.
        ''' </summary>
        Private Shared Function EvaluateErrorCondition(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddressDetail) As Integer
			'error condition 1 if begin date is not null and end date is null
			'error condition 2 if end date is not null and begin date is null
			'error condition 3 if begin date is after end date
			With BusinessObject
				' Condition 1 needs a start date but no end date.
				If Not .SourceRow.IsNull("SEASONAL_START_DATE") AndAlso .SourceRow.IsNull("SEASONAL_END_DATE") Then
					Return 1
				' Condition 2 is the reverse case: an end date but no start date.
				ElseIf .SourceRow.IsNull("SEASONAL_START_DATE") AndAlso Not .SourceRow.IsNull("SEASONAL_END_DATE") Then
					Return 2
				ElseIf Not .SourceRow.IsNull("SEASONAL_START_DATE") AndAlso Not .SourceRow.IsNull("SEASONAL_END_DATE") Then
					' A start date one month after the end date gives 3. Equal dates are not
					' greater, so they fall through to 0.
					If .SeasonalStartDate > .SeasonalEndDate Then
						Return 3
					End If
				Else

					Return 0
				End If
			End With


		End Function

        ''' <summary>
        ''' Re-evaluates the row on each call instead of taking a caller's expression. Any nonzero
        ''' condition adds an issue, and 0 clears the one keyed to the detail's Guid.
        ''' </summary>
        Public Shared Sub Assert(ByVal IssuesCollection As Core.Validation.IIssuesCollection, ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
            Dim intErrorCondition As Integer = EvaluateErrorCondition(BusinessObject)
            If intErrorCondition > 0 Then
                IssuesCollection.Add(New InvalidSeasonalBeginEndDatesIssue(BusinessObject, intErrorCondition))
            Else
                IssuesCollection.Remove(GetKey(BusinessObject))
            End If
        End Sub

        Public Overrides Property Message() As String
            Get
                ' The message follows the stored condition. For a start date with no end date
                ' (condition 1), the result is GetMessage("CUS", 56, {"End Date", "Begin Date"}).
                Select Case ErrorCondition
                    Case 1
                        ' Conditions 1 and 2 use the same message number with the two field labels
                        ' swapped, so the text names the missing date first and the present one
                        ' second.
                        Return AppMessages.GetMessage("CUS", 56, {"End Date", "Begin Date"})
                    Case 2
                        Return AppMessages.GetMessage("CUS", 56, {"Begin Date", "End Date"})
                    Case 3
                        Return AppMessages.GetMessage("CUS", 49)

                    ' Reached only for a code other than 1 to 3, such as 0, which Assert never
                    ' uses to build an instance.
                    Case Else
                        Return "Message could not be determined"
                End Select

            End Get
            Set(value As String)
                
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Yes/No prompt raised when a communication record is marked primary while another record
    ''' already holds that role. The attributes declare its name, caption, attribute message and the
    ''' two answer options.
    ''' </summary>
    <Serializable()>
    <ValidationIssue(Name:="DuplicatePrimaryCommunicationMethodSpecifiedIssue",
Caption:="Make Communication Method Primary",
Message:="A primary communication method already exists. Only one primary communication method is allowed, do you want to make this primary?",
Subsystem:="CUS")>
    <ValidationIssueOption(Core.Validation.StandardResponseEnum.No, "No")>
    <ValidationIssueOption(Core.Validation.StandardResponseEnum.Yes, "Yes")>
    Public Class DuplicatePrimaryCommunicationMethodSpecifiedIssue
        Inherits Core.Validation.YesNoIssue

        Public Sub New(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerCommunication)
            MyBase.New(BusinessObject, String.Empty)
            ' Set after the base constructor runs, so this wording replaces any message the base
            ' assigned. It differs from the text in the ValidationIssue attribute.
            Message = "The customer already has a primary record of this communication type. Do you want to make this record primary instead?"
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerCommunication) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DuplicatePrimaryCommunicationMethodSpecifiedIssue).FullName)
        End Function

        ''' <summary>
        ''' True adds a fresh prompt for the communication record; false removes the earlier one by
        ''' its Guid key.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal IssuesCollection As Core.Validation.IIssuesCollection, ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerCommunication)
            If Expression = True Then
                IssuesCollection.Add(New DuplicatePrimaryCommunicationMethodSpecifiedIssue(BusinessObject))
            Else
                IssuesCollection.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Error on an address detail when the attention customer is not an individual. It uses named
    ''' arguments and fixed text, with no message number.
    ''' </summary>
    <Serializable()> _
    Public Class AttentionCustomerHasToBeAnIndividualIssue
        Inherits Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
            MyBase.New(BusinessObject:=BusinessObject, AdditionalKey:="", Severity:=Core.Validation.IssueSeverityEnum.Error, Message:="Attention Customer on the Address has to be an Individual")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddressDetail) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AttentionCustomerHasToBeAnIndividualIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal IssuesCollection As Core.Validation.IIssuesCollection, ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
            If Expression = True Then
                IssuesCollection.Add(New AttentionCustomerHasToBeAnIndividualIssue(BusinessObject))
            Else
                IssuesCollection.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Error on a corporate relationship whose related customer is not a company. Its message is
    ''' fixed text.
    ''' </summary>
    <Serializable()> _
    Public Class RelatedCustomerHasToBeACompanyIssue
        Inherits Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerRelationship)
            MyBase.New(BusinessObject:=BusinessObject, AdditionalKey:="", Severity:=Core.Validation.IssueSeverityEnum.Error, Message:="For Corporate Relationship, Related Customer has to be a Company")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerRelationship) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(RelatedCustomerHasToBeACompanyIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal IssuesCollection As Core.Validation.IIssuesCollection, ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerRelationship)
            If Expression = True Then
                IssuesCollection.Add(New RelatedCustomerHasToBeACompanyIssue(BusinessObject))
            Else
                IssuesCollection.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Error when a customer ID is already in use by another customer.
    ''' </summary>
    <Serializable()> _
    Public Class CustomerIDIsAlreadyAssignedToAnotherCustomerIssue
        Inherits Core.Validation.IssueBase

        ''' <summary>
        ''' The constructor accepts any IBusinessObject, but GetKey and Assert take ICustomer.
        ''' Through Assert, only customers reach it.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As Core.IBusinessObject)
            MyBase.New(BusinessObject, String.Empty, Core.Validation.IssueSeverityEnum.Error, Nothing, False, "The customer ID is already assigned to another customer.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomer) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CustomerIDIsAlreadyAssignedToAnotherCustomerIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal IssuesCollection As Core.Validation.IIssuesCollection, ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomer)
            If Expression = True Then
                IssuesCollection.Add(New CustomerIDIsAlreadyAssignedToAnotherCustomerIssue(BusinessObject))
            Else
                IssuesCollection.Remove(GetKey(BusinessObject))
            End If
        End Sub

	End Class

	''' <summary>
	''' Error on an address detail that cannot be deleted because orders still exist for it. It
	''' passes "CUS" and number 71 to the base.
	''' </summary>
	<Serializable()> _
	Public Class OrdersExistForAddressToBeDeletedIssue
		Inherits Core.Validation.IssueBase

		Public Sub New(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
			MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "CUS", 71)
		End Sub

		Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddressDetail) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(OrdersExistForAddressToBeDeletedIssue).FullName)
		End Function

		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal IssuesCollection As Core.Validation.IIssuesCollection, ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
			If Expression = True Then
				IssuesCollection.Add(New OrdersExistForAddressToBeDeletedIssue(BusinessObject))
			Else
				IssuesCollection.Remove(GetKey(BusinessObject))
			End If
		End Sub

	End Class

	''' <summary>
	''' Error blocking deletion of a segment record that orders still reference. Assert stores it on
	''' the object's own ValidationIssues.
	''' </summary>
	<Serializable()> _
	Public Class OrdersExistForSegmentMemberIssue
		Inherits Core.Validation.IssueBase

		Public Sub New(ByVal BusinessObject As IBusinessObject)
			' Fixed message plus an empty string array, an overload the other fixed-text issues
			' here do not use.
			MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Cannot delete the segment record as reference to this exists in orders", New String() {})
		End Sub

		Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(OrdersExistForSegmentMemberIssue).FullName)
		End Function

		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
			If Expression = True Then
				BusinessObject.ValidationIssues.Add(New OrdersExistForSegmentMemberIssue(BusinessObject))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If
		End Sub

	End Class

	''' <summary>
	''' Error on an address detail when its directory flag cannot be turned on. It passes "CUS" and
	''' number 83.
	''' </summary>
	<Serializable()> _
	Public Class DirectoryFlagCannotBeTurnedOnIssue
		Inherits Core.Validation.IssueBase

		Public Sub New(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "CUS", 83)
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddressDetail) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DirectoryFlagCannotBeTurnedOnIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal IssuesCollection As Core.Validation.IIssuesCollection, ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
            If Expression = True Then
                IssuesCollection.Add(New DirectoryFlagCannotBeTurnedOnIssue(BusinessObject))
            Else
                IssuesCollection.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Error raised when deleting an address detail that is the primary address. It passes "CUS"
    ''' and number 85.
    ''' </summary>
    <Serializable()> _
    Public Class PrimaryAddressCannotBeDeletedIssue
        Inherits Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "CUS", 85)
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddressDetail) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PrimaryAddressCannotBeDeletedIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal IssuesCollection As Core.Validation.IIssuesCollection, ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
            If Expression = True Then
                IssuesCollection.Add(New PrimaryAddressCannotBeDeletedIssue(BusinessObject))
            Else
                IssuesCollection.Remove(GetKey(BusinessObject))
            End If
        End Sub

	End Class

	''' <summary>
	''' Information-level issue about an address used as a bill-to address. It passes True where the
	''' error issues pass False, and takes its message text from the caller.
	''' </summary>
	<Serializable()> _
	Public Class HasAddressAsBillToIssue
		Inherits Core.Validation.IssueBase

		Public Sub New(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddressDetail, ByVal strMessage As String)
			MyBase.New(BusinessObject, "", IssueSeverityEnum.Information, Nothing, True, strMessage)
		End Sub

		Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddressDetail) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(HasAddressAsBillToIssue).FullName)
		End Function

		''' <summary>
		''' The message is read only when adding. Removal relies on the Guid key alone, so a new
		''' call with different text does not replace the text of an existing issue.
		''' </summary>
		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddressDetail, ByVal strMessage As String)
			If Expression Then
				BusinessObject.ValidationIssues.Add(New HasAddressAsBillToIssue(BusinessObject, strMessage))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If
		End Sub

	End Class

	''' <summary>
	''' Ship-to counterpart of HasAddressAsBillToIssue with the same severity, flag and
	''' caller-supplied text. It has its own key, so both issues can sit on one address at once.
	''' </summary>
	<Serializable()> _
	Public Class HasAddressAsShipToIssue
		Inherits Core.Validation.IssueBase

		Public Sub New(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddressDetail, ByVal strMessage As String)
			MyBase.New(BusinessObject, "", IssueSeverityEnum.Information, Nothing, True, strMessage)
		End Sub

		Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddressDetail) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(HasAddressAsShipToIssue).FullName)
		End Function

		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddressDetail, ByVal strMessage As String)
			If Expression Then
				BusinessObject.ValidationIssues.Add(New HasAddressAsShipToIssue(BusinessObject, strMessage))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If
		End Sub

	End Class

	''' <summary>
	''' Yes/No prompt raised when a different address is chosen as the default bill-to or ship-to.
	''' Its attributes give the name, caption, prompt text and options, and it derives from
	''' CustomerYesNoIssueBase.
	''' </summary>
	<Serializable()> _
	<ValidationIssueOptionAttribute(StandardResponseEnum.No, "No")> _
	<CALNENIX.API.Core.ValidationIssues.ValidationIssueAttribute(Name:="MarkAddressAsBillToORShipToIssue", Caption:="Change Default Bill/Ship Address", _
				  Message:="When customer selects a different address to be the default Bill To or Ship To address, it will unmark the previous default address. Do you want to allow this change?", Subsystem:="CUS")> _
	<ValidationIssueOptionAttribute(StandardResponseEnum.Yes, "Yes")> _
	Public Class MarkAddressAsBillToORShipToIssue
		Inherits CustomerYesNoIssueBase

		Public Sub New(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddressDetail, ByVal AddressType As String, ByVal ChangeToBillTo As Boolean)
			' CType to Core.BusinessObject throws InvalidCastException at run time if the detail
			' passed in is not a Core.BusinessObject. So the detail must be that concrete type.
			MyBase.New(CType(BusinessObject, Core.BusinessObject), AddressType, ChangeToBillTo)
		End Sub

		''' <summary>
		''' A third key segment keeps the Bill To and Ship To prompts for one address apart, e.g.
		''' "&lt;Guid&gt;:CALNENIX.API.Base.CustomerInfo.MarkAddressAsBillToORShipToIssue:Bill To".
		''' ChangeToShipTo does not affect the key, so any call without ChangeToBillTo gets the
		''' "Ship To" key.
		''' </summary>
		Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddressDetail, Optional ByVal ChangeToBillTo As Boolean = False, Optional ByVal ChangeToShipTo As Boolean = False) As String
			Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(MarkAddressAsBillToORShipToIssue).FullName, IIf(ChangeToBillTo, "Bill To", "Ship To"))
		End Function

		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal IssuesCollection As Core.Validation.IIssuesCollection, ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddressDetail, Optional ByVal ChangeToBillTo As Boolean = False, Optional ByVal ChangeToShipTo As Boolean = False)
			If Expression = True Then
				' The address-type label passed to the base is the same "Bill To" or "Ship To"
				' text that ends the key, chosen by ChangeToBillTo alone.
				IssuesCollection.Add(New MarkAddressAsBillToORShipToIssue(BusinessObject, CStr(IIf(ChangeToBillTo, "Bill To", "Ship To")), ChangeToBillTo))
			Else
				' To clear the prompt, the caller must pass the same ChangeToBillTo it used when
				' raising it. Otherwise the key points at the other prompt and this one stays.
				IssuesCollection.Remove(GetKey(BusinessObject, ChangeToBillTo, ChangeToShipTo))
			End If
		End Sub

	End Class

    ''' <summary>
    ''' Error when deleting an activity record that deletion rules forbid. It passes "CUS" and
    ''' number 90.
    ''' </summary>
    <Serializable()> _
    Public Class DeleteOfSystemActivityNotAllowedIssue
        Inherits Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerActivity)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "CUS", 90)
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerActivity) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DeleteOfSystemActivityNotAllowedIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal IssuesCollection As Core.Validation.IIssuesCollection, ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerActivity)
            If Expression = True Then
                IssuesCollection.Add(New DeleteOfSystemActivityNotAllowedIssue(BusinessObject))
            Else
                IssuesCollection.Remove(GetKey(BusinessObject))
            End If
        End Sub


    End Class

    ''' <summary>
    ''' Yes/No prompt asking whether to link a company's primary address to another customer when it
    ''' is already linked elsewhere. The text is built from the company details the caller supplies.
    ''' </summary>
    <Serializable()> _
    Public Class CreateMultipleLinksToPrimaryAddressIssue
        Inherits CustomerYesNoIssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddressDetail, ByVal CompanyMasterCustomerID As String, ByVal CompanySubCustomerID As Integer, ByVal CompanyLabelName As String)
            ' Uses the base overload that takes only the object, so the message must be set
            ' afterwards, as the next line does.
            MyBase.New(CType(BusinessObject, Core.BusinessObject))
            ' For label "X", master ID "000123" and sub ID 0, the message starts "The primary
            ' address of X (000123-0) is already linked".
            Message = $"The primary address of {CompanyLabelName} ({CompanyMasterCustomerID}-{CompanySubCustomerID}) is already linked. Do you want to link it to this customer as well?"
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddressDetail) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CreateMultipleLinksToPrimaryAddressIssue).FullName)
        End Function

        ''' <summary>
        ''' The company values are used only to build the message on the add path. Removal needs
        ''' only the detail's Guid key.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal IssuesCollection As Core.Validation.IIssuesCollection, ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddressDetail, ByVal CompanyMasterCustomerID As String, ByVal CompanySubCustomerID As Integer, ByVal CompanyLabelName As String)
			If Expression Then
				IssuesCollection.Add(New CreateMultipleLinksToPrimaryAddressIssue(BusinessObject, CompanyMasterCustomerID, CompanySubCustomerID, CompanyLabelName))
			Else
				IssuesCollection.Remove(GetKey(BusinessObject))
			End If
		End Sub

    End Class

    ''' <summary>
    ''' Error when the primary email is already held by another customer. It uses named arguments,
    ''' including ResponseRequired set to False.
    ''' </summary>
    <Serializable()> _
    Public Class PrimaryEmailAlreadyExistForAnotherCustomerIssue
        Inherits Core.Validation.IssueBase

        Sub New(ByVal BusinessObject As Core.IBusinessObject)
            MyBase.New(BusinessObject, AdditionalKey:="", Severity:=IssueSeverityEnum.Error, ResponseRequired:=False, Message:="Primary email already exists for another customer.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PrimaryEmailAlreadyExistForAnotherCustomerIssue).FullName)
        End Function

        ''' <summary>
        ''' Stored on the object's own ValidationIssues, so the caller passes no collection.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If Expression = True Then
                BusinessObject.ValidationIssues.Add(New PrimaryEmailAlreadyExistForAnotherCustomerIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error when more than one email is chosen for digital subscription fulfillment. It is
    ''' attached to the object itself.
    ''' </summary>
    <Serializable()> _
    Public Class DigitalSubscriptionEmailAlreadyExists
        Inherits Core.Validation.IssueBase

        Sub New(ByVal BusinessObject As Core.IBusinessObject)
            ' The base gets only the object. Severity, the response flag, caption and message are
            ' then set one by one, so each value overrides whatever the base constructor assigned.
            MyBase.New(BusinessObject)
            MyBase.Severity = IssueSeverityEnum.Error
            MyBase.ResponseRequired = False
            MyBase.Caption = "Duplicate Digital Subscription Email Issue"
            MyBase.Message = "Multiple email addresses have been selected for digital subscription fulfillment. Only one email can be selected for digital subscription."
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DigitalSubscriptionEmailAlreadyExists).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If Expression = True Then
                BusinessObject.ValidationIssues.Add(New DigitalSubscriptionEmailAlreadyExists(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class


    ''' <summary>
    ''' Error when an account flagged for single sign-on has no primary email. It follows the same
    ''' construct-then-set pattern as DigitalSubscriptionEmailAlreadyExists.
    ''' </summary>
    <Serializable()> _
    Public Class PrimaryEmailRequiredForSSOUser
        Inherits Core.Validation.IssueBase

        Sub New(ByVal BusinessObject As Core.IBusinessObject)
            MyBase.New(BusinessObject)
            MyBase.Severity = IssueSeverityEnum.Error
            MyBase.ResponseRequired = False
            MyBase.Caption = "Primary Email Issue"
            MyBase.Message = "A primary email is required for an SSO user account."
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PrimaryEmailRequiredForSSOUser).FullName)
        End Function

        ''' <summary>
        ''' True adds the issue to the object's own ValidationIssues; false removes the entry keyed
        ''' by its Guid and this type's full name.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If Expression = True Then
                BusinessObject.ValidationIssues.Add(New PrimaryEmailRequiredForSSOUser(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

End Namespace
