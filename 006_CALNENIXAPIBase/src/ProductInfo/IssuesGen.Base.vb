' Defines the validation issues raised while setting up products, rates, pricing, currencies and
' education sponsors. Each issue is a serializable class whose constructor fixes its severity,
' caption and message, and whose shared GetKey builds the string used to find it in a
' ValidationIssues collection. Most classes also have a shared Assert that takes a Boolean. When
' the Boolean is true, Assert adds a new issue to the object's or collection's ValidationIssues.
' When it is false, Assert removes the issue stored under the matching key, so calling Assert
' after each edit keeps the issue list in step with the data. Keys take the form "<Guid>:<full
' type name>:<property name>", and most issues leave the property part empty. Classes without an
' Assert leave adding and removing to the caller, who must use the same GetKey.
Option Explicit On
Option Strict On
Option Infer Off

#If TARGET_DB <> "INFORMIX" Then
Imports System.Data.SqlClient
#End If
Imports System.ComponentModel

Imports Milerel.DataServices.Common

Namespace ProductInfo

	''' <summary>
	''' Error issue whose text comes entirely from the caller. The key does not depend on the
	''' message, so one key per object covers every invalid-program-id reason, and removing by key
	''' clears the issue whatever wording was used.
	''' </summary>
	<Serializable()> _
	Public Class InvalidProgramIdIssue
		Inherits Core.Validation.IssueBase

		Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal Message As String)
			MyBase.New(BusinessObject)
			Severity = Core.Validation.IssueSeverityEnum.Error
			ResponseRequired = False
			Caption = "Invalid Program Id Issue"
			Me.Message = Message
		End Sub
		''' <summary>
		''' Builds "&lt;Guid&gt;:&lt;full type name&gt;:" for the object. The empty segment after
		''' the last colon stands where the issues built with a property name carry it, as
		''' InactiveEducationCustomerIssue shows. Remove only finds the issue if this string matches
		''' the key it was stored under.
		''' </summary>
		Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidProgramIdIssue).FullName)
		End Function
		''' <summary>
		''' Expression is true when the problem exists. The true branch adds a fresh issue without
		''' first checking whether one is already stored under the key. The false branch removes by
		''' key. Passing the current condition on every check therefore both raises and clears the
		''' issue.
		''' </summary>
		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject, ByVal Message As String)
			If Expression Then
				BusinessObject.ValidationIssues.Add(New InvalidProgramIdIssue(BusinessObject, Message))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If
		End Sub
	End Class

	''' <summary>
	''' Error issue for an exam code that has not been set up. The code is only put into the
	''' message: ExamCode "E1" gives "Exam code E1 has not been set up." The key ignores the code,
	''' so different bad codes on the same object share one key.
	''' </summary>
	<Serializable()> _
	Public Class InvalidExamCodeIssue
		Inherits Core.Validation.IssueBase

		Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal ExamCode As String)
			MyBase.New(BusinessObject)
			Severity = Core.Validation.IssueSeverityEnum.Error
			ResponseRequired = False
			Caption = "Invalid Exam Code Issue"
			Message = "Exam code " & ExamCode & " has not been set up."
		End Sub
		Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidExamCodeIssue).FullName)
		End Function
		''' <summary>
		''' Same add-or-remove rule as the other Asserts. ExamCode is used only when Expression is
		''' true, to build the message.
		''' </summary>
		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject, ByVal ExamCode As String)
			If Expression Then
				BusinessObject.ValidationIssues.Add(New InvalidExamCodeIssue(BusinessObject, ExamCode))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If
		End Sub
	End Class

	''' <summary>
	''' Error issue for a course code that has not been set up. Like the exam-code issue, the code
	''' appears only in the message and never in the key.
	''' </summary>
	<Serializable()> _
	Public Class InvalidCourseCodeIssue
		Inherits Core.Validation.IssueBase

		Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal CourseCode As String)
			MyBase.New(BusinessObject)
			Severity = Core.Validation.IssueSeverityEnum.Error
			ResponseRequired = False
			Caption = "Invalid Course Code Issue"
			Message = "Course code " & CourseCode & " has not been set up."
		End Sub
		Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidCourseCodeIssue).FullName)
		End Function
		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject, ByVal CourseCode As String)
			If Expression Then
				BusinessObject.ValidationIssues.Add(New InvalidCourseCodeIssue(BusinessObject, CourseCode))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If
		End Sub
	End Class

	''' <summary>
	''' Error issue with a fixed message about setting a passing grade code when the transcript link
	''' method is PURCHASE. No text comes from the caller, so Assert takes only the condition and
	''' the object.
	''' </summary>
	<Serializable()> _
	Public Class InvalidPassingGradeCodeIssue
		Inherits Core.Validation.IssueBase

		Public Sub New(ByVal BusinessObject As Core.IBusinessObject)
			MyBase.New(BusinessObject)
			Severity = Core.Validation.IssueSeverityEnum.Error
			ResponseRequired = False
			Caption = "Invalid Passing Grade Code Issue"
			Message = "You cannot set a passing grade code if the transcript link method is PURCHASE."
		End Sub
		Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidPassingGradeCodeIssue).FullName)
		End Function
		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
			If Expression Then
				BusinessObject.ValidationIssues.Add(New InvalidPassingGradeCodeIssue(BusinessObject))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If
		End Sub
	End Class

	''' <summary>
	''' Error issue for the transcript link method code, with a message supplied by the caller. It
	''' is keyed per object only, so any reason the caller reports falls under one key.
	''' </summary>
	<Serializable()> _
	Public Class InvalidTranscriptLinkMethodCodeIssue
		Inherits Core.Validation.IssueBase

		Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal Message As String)
			MyBase.New(BusinessObject)
			Severity = Core.Validation.IssueSeverityEnum.Error
			ResponseRequired = False
			Caption = "Invalid Transcript Link Method Code Issue"
			Me.Message = Message
		End Sub
		Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidTranscriptLinkMethodCodeIssue).FullName)
		End Function
		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject, ByVal Message As String)
			If Expression Then
				BusinessObject.ValidationIssues.Add(New InvalidTranscriptLinkMethodCodeIssue(BusinessObject, Message))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If
		End Sub
	End Class

	<Serializable(),
	Core.ValidationIssues.ValidationIssue(Subsystem:="TRN", Message:="Product Education CE's already exists. Do you wish to overwrite?")>
	Partial Public Class ProductEducationCEAlreadyExistsIssue
		Inherits Core.Validation.YesNoIssue
		''' <summary>
		''' Yes/no question issue rather than a plain error; the base receives an empty string. The
		''' constructor sets the same text that the ValidationIssue attribute carries for subsystem
		''' TRN, so keep the two in step if the wording changes.
		''' </summary>
		Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
			MyBase.New(BusinessObject, String.Empty)
			Me.Message = "Product Education CE's already exists. Do you wish to overwrite?"
		End Sub
		Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ProductEducationCEAlreadyExistsIssue).FullName)
		End Function
		''' <summary>
		''' Raises the overwrite question when Expression is true and withdraws it when false. The
		''' response itself is read elsewhere, through the issue stored under GetKey.
		''' </summary>
		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
			If Expression Then
				BusinessObject.ValidationIssues.Add(New ProductEducationCEAlreadyExistsIssue(BusinessObject))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If
		End Sub
	End Class

	''' <summary>
	''' Error issue for a duplicate credit type. The credit type appears only in the message, for
	''' example "ABC already exists". The key has no credit-type part, so duplicates of different
	''' types on one object share a single key.
	''' </summary>
	<Serializable()>
	Public Class CreditTypeAlreadyExists
		Inherits Core.Validation.IssueBase
		Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal CreditType As String)
			MyBase.New(BusinessObject)
			Severity = Core.Validation.IssueSeverityEnum.Error
			ResponseRequired = False
			Caption = "Credit Type Already Exists"
			Message = "Invalid Credit type entered. " & CreditType & " already exists. Only one record per credit type can exists."
		End Sub
		Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CreditTypeAlreadyExists).FullName)
		End Function
		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject, ByVal CreditType As String)
			If Expression Then
				BusinessObject.ValidationIssues.Add(New CreditTypeAlreadyExists(BusinessObject, CreditType))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If
		End Sub
	End Class

	''' <summary>
	''' Error issue for a CE credit that is not greater than zero. It has a fixed message and needs
	''' no input beyond the object.
	''' </summary>
	<Serializable()> _
	Public Class InvalidCECreditIssue
		Inherits Core.Validation.IssueBase
		Public Sub New(ByVal BusinessObject As Core.IBusinessObject)
			MyBase.New(BusinessObject)
			Severity = Core.Validation.IssueSeverityEnum.Error
			ResponseRequired = False
			Caption = "CE Credit"
			Message = "CE Credit must be greater than zero."
		End Sub
		Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidCECreditIssue).FullName)
		End Function
		''' <summary>
		''' Parameter order here is object first, then condition, unlike the other Asserts in this
		''' namespace, so callers must pass the arguments in this order. Behaviour is otherwise the
		''' same add-or-remove rule.
		''' </summary>
		Public Shared Sub Assert(ByVal BusinessObject As Core.IBusinessObject, ByVal Expression As Boolean)
			If Expression Then
				BusinessObject.ValidationIssues.Add(New InvalidCECreditIssue(BusinessObject))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If
		End Sub
	End Class

	''' <summary>
	''' Error issue for a sort number that duplicates another or breaks the sequence; one message
	''' covers both cases. There is no Assert, so callers add the issue themselves and must remove
	''' it with GetKey once the sort number is valid.
	''' </summary>
	<Serializable()> _
	Public Class InvalidSortNumberIssue
		Inherits Core.Validation.IssueBase

		Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal SortNumber As String)
			MyBase.New(BusinessObject)
			Severity = Core.Validation.IssueSeverityEnum.Error
			ResponseRequired = False
			Caption = "Invalid Sort Number Issue"
			Message = "Invalid Sort Number entered. " & SortNumber & " already exists or sort number is out of sequence."
		End Sub
		Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidSortNumberIssue).FullName)
		End Function
	End Class

	''' <summary>
	''' Error issue with a fixed message telling the user to choose a member price structure before
	''' allowing member products. It has no Assert; raising and clearing are left to the caller
	''' through GetKey.
	''' </summary>
	<Serializable()> _
	Public Class MemberPriceFlagNotSetIssue
		Inherits Core.Validation.IssueBase

		Public Sub New(ByVal BusinessObject As Core.IBusinessObject)
			MyBase.New(BusinessObject)
			Severity = Core.Validation.IssueSeverityEnum.Error
			ResponseRequired = False
			Caption = "Member Price Flag Not Set Issue"
			Message = "You must first select a Member price structure before selecting Can Purchase Member Products"
		End Sub
		Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(MemberPriceFlagNotSetIssue).FullName)
		End Function
	End Class

	<Serializable()> _
	Public Class DefaultRateFlagNotSetIssue
		Inherits Core.Validation.IssueBase

		Public Sub New(ByVal Subsystem As String)
			' This constructor has no business object and passes the bare type name to the base.
			' The resulting key is ":<type name>:<type name>", which the parameterless GetKey returns.
			MyBase.New(Nothing, GetType(DefaultRateFlagNotSetIssue).FullName)
			Severity = Core.Validation.IssueSeverityEnum.Error
			ResponseRequired = False
			Caption = "Default Rate Flag Not Set Issue"
			' Subsystem is put into the text, so "TRN" gives "...default rate code for TRN
			' subsystem."
			Message = "Atleast one rate code has to be selected as default rate code for " + Subsystem + " subsystem."
		End Sub
		''' <summary>
		''' Per-object form, used by Assert. Its key is "&lt;Guid&gt;:&lt;type name&gt;:", with an
		''' empty tail.
		''' </summary>
		Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal Subsystem As String)
			MyBase.New(BusinessObject)
			Severity = Core.Validation.IssueSeverityEnum.Error
			ResponseRequired = False
			Caption = "Default Rate Flag Not Set Issue"
			Message = "Atleast one rate code has to be selected as default rate code for " + Subsystem + " subsystem."
		End Sub
		''' <summary>
		''' Matches the issue built with only a subsystem. It differs from the per-object key, which
		''' has a Guid prefix and no type name after the last colon.
		''' </summary>
		Public Shared Function GetKey() As String
			Return String.Format(":{0}:{0}", GetType(DefaultRateFlagNotSetIssue).FullName)
		End Function
		Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DefaultRateFlagNotSetIssue).FullName)
		End Function
		''' <summary>
		''' Creates and removes only the per-object form. An issue built with just a subsystem must
		''' be removed with the parameterless GetKey.
		''' </summary>
		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject, ByVal Subsystem As String)
			If Expression Then
				BusinessObject.ValidationIssues.Add(New DefaultRateFlagNotSetIssue(BusinessObject, Subsystem))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If
		End Sub
	End Class

	''' <summary>
	''' Error issue that belongs to a collection rather than to one object, so the base receives
	''' Nothing. Its key therefore has an empty Guid part: ":&lt;type name&gt;:".
	''' </summary>
	<Serializable()> _
	Public Class DefaultStructureFlagNotSetIssue
		Inherits Core.Validation.IssueBase

		Public Sub New()
			MyBase.New(Nothing)
			Severity = Core.Validation.IssueSeverityEnum.Error
			ResponseRequired = False
			Caption = "Default Structure Flag Not Set Issue"
			Message = "Atleast one structure has to be selected as a default rate structure."
		End Sub
		Public Shared Function GetKey() As String
			Return String.Format(":{0}:", GetType(DefaultStructureFlagNotSetIssue).FullName)
		End Function
		''' <summary>
		''' Works on the collection's own ValidationIssues. Removal is guarded by Contains, so
		''' clearing when no issue is present does nothing.
		''' </summary>
		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObjectCollection As Core.BusinessObjectCollection)
			If Expression Then
				BusinessObjectCollection.ValidationIssues.Add(New DefaultStructureFlagNotSetIssue())
			Else
				Dim GuidIssue As String = GetKey()
				If BusinessObjectCollection.ValidationIssues.Contains(GuidIssue) Then
					BusinessObjectCollection.ValidationIssues.Remove(GuidIssue)
				End If
			End If
		End Sub

	End Class

	''' <summary>
	''' Error issue naming the parent product for which no member group exists, for example "...for
	''' the parent product P1". It has no Assert; callers add it and remove it with GetKey.
	''' </summary>
	<Serializable()> _
	Public Class MembergroupNotFoundIssue
		Inherits Core.Validation.IssueBase

		Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal ParentPRoduct As String)
			MyBase.New(BusinessObject)
			Severity = Core.Validation.IssueSeverityEnum.Error
			ResponseRequired = False
			Caption = "Membergroup Not Found Issue"
			Message = "Membergroup does not exist for the parent product " + ParentPRoduct
		End Sub
		Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(MembergroupNotFoundIssue).FullName)
		End Function
	End Class

	''' <summary>
	''' Error issue with a message supplied by the caller. Its caption has no spaces, unlike most
	''' captions in this file. It has no Assert, so callers manage it through GetKey.
	''' </summary>
	<Serializable()> _
	Public Class InvalidPostalCodeIssue
		Inherits Core.Validation.IssueBase

		Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal Message As String)
			MyBase.New(BusinessObject)
			Severity = Core.Validation.IssueSeverityEnum.Error
			ResponseRequired = False
			Caption = "InvalidPostalCode"
			Me.Message = Message
		End Sub
		Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidPostalCodeIssue).FullName)
		End Function
	End Class

	''' <summary>
	''' Error issue whose message reads "&lt;coupon&gt; is not valid or not Active." It is keyed per
	''' object, so only one coupon issue is tracked per object whichever coupon failed.
	''' </summary>
	<Serializable()> _
	Public Class InvalidCouponIssue
		Inherits Core.Validation.IssueBase

		Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal UniqueKey As String, ByVal Coupon As String)
			MyBase.New(BusinessObject)
			Severity = Core.Validation.IssueSeverityEnum.Error
			ResponseRequired = False
			Caption = "Invalid Coupon Issue"
			Message = Coupon & " is not valid or not Active."
		End Sub
		''' <summary>
		''' Takes the concrete Core.BusinessObject rather than the interface, so callers need that
		''' type. The coupon text is passed to the constructor twice. Removal is guarded by
		''' Contains.
		''' </summary>
		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.BusinessObject, ByVal Coupon As String)
			If Expression Then
				BusinessObject.ValidationIssues.Add(New InvalidCouponIssue(BusinessObject, Coupon, Coupon))
			Else
				Dim GuidIssue As String = GetKey(BusinessObject)
				If BusinessObject.ValidationIssues.Contains(GuidIssue) Then
					BusinessObject.ValidationIssues.Remove(GuidIssue)
				End If
			End If
		End Sub
		Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidCouponIssue).FullName)
		End Function
	End Class

	''' <summary>
	''' Error issue for a product type that does not fit the product's place in a meeting. The whole
	''' setup is passed to the six-argument base constructor in one call, with an empty property
	''' name.
	''' </summary>
	<Serializable()>
	Public Class InvalidMeetingProductTypeIssue
		Inherits Core.Validation.IssueBase

		Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal Message As String)
			MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, Message)
		End Sub
		Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidMeetingProductTypeIssue).FullName)
		End Function
		''' <summary>
		''' IsMasterProduct picks the message. True, meaning the product code equals the parent's,
		''' lists the parent-level types. The default False lists the child-level types, so leaving
		''' out the argument gives the break-out session wording.
		''' </summary>
		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject, Optional IsMasterProduct As Boolean = False)
			If Expression Then
				Dim Message As String
				If IsMasterProduct Then
					Message = "Product Type must be Meeting, Exam Proctored, Course or Sponsorship/Other Fees since the Product Code is same as Parent Product."
				Else
					Message = "Product Type must be Break-out Session, Special Fee, Badges or Exam Product since the Product Code is not same as Parent Product."
				End If

				BusinessObject.ValidationIssues.Add(New InvalidMeetingProductTypeIssue(BusinessObject, Message))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If
		End Sub
	End Class

	''' <summary>
	''' Error issue for an inactive sponsor or joint sponsor. The property name is passed to the
	''' base and is also the last part of the key, so one issue can exist per property on the same
	''' object.
	''' </summary>
	<Serializable()> _
	Public Class InactiveEducationCustomerIssue
		Inherits Core.Validation.IssueBase

		Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal PropertyName As String, ByVal Message As String)
			MyBase.New(BusinessObject, PropertyName, Core.Validation.IssueSeverityEnum.Error, Nothing, False, Message)
		End Sub
		''' <summary>
		''' Example: PropertyName "SPONSOR" gives "&lt;Guid&gt;:&lt;type name&gt;:SPONSOR", which
		''' differs from the JOINT_SPONSOR key. The two issues are therefore added and cleared
		''' independently.
		''' </summary>
		Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject, ByVal PropertyName As String) As String
			Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InactiveEducationCustomerIssue).FullName, PropertyName)
		End Function
		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.BusinessObject, ByVal PropertyName As String)
			Dim Message As String = ""
			If Expression Then
				' Only SPONSOR and JOINT_SPONSOR get text. Any other property name still adds an
				' issue, but its message keeps its initial empty value.
				Select Case PropertyName
					Case "SPONSOR"
						Message = "Sponsor customer is not Active."
					Case "JOINT_SPONSOR"
						Message = "Joint sponsor customer is not Active."
				End Select
				BusinessObject.ValidationIssues.Add(New InactiveEducationCustomerIssue(BusinessObject, PropertyName, Message))
			Else
				Dim GuidIssue As String = GetKey(BusinessObject, PropertyName)
				If BusinessObject.ValidationIssues.Contains(GuidIssue) Then
					BusinessObject.ValidationIssues.Remove(GuidIssue)
				End If
			End If
		End Sub

	End Class

	''' <summary>
	''' Error issue for a sponsor, joint sponsor or proctor that is not in the database. It is keyed
	''' by property name, the same way as the inactive-customer issue.
	''' </summary>
	<Serializable()> _
	Public Class InvalidEducationCustomerIssue
		Inherits Core.Validation.IssueBase

		Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal PropertyName As String, ByVal Message As String)
			MyBase.New(BusinessObject, PropertyName, Core.Validation.IssueSeverityEnum.Error, Nothing, False, Message)
		End Sub
		Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject, ByVal PropertyName As String) As String
			Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidEducationCustomerIssue).FullName, PropertyName)
		End Function
		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.BusinessObject, ByVal PropertyName As String)
			Dim Message As String = ""
			If Expression Then
				' Unlike the inactive-customer issue, PROCTOR is handled here. Any unlisted
				' property name still adds an issue, with the message left at its initial empty
				' value.
				Select Case PropertyName
					Case "SPONSOR"
						Message = "Sponsor does not exist in the database."
					Case "JOINT_SPONSOR"
						Message = "Joint Sponsor does not exist in the database."
					Case "PROCTOR"
						Message = "Proctor does not exist in the database."
				End Select
				BusinessObject.ValidationIssues.Add(New InvalidEducationCustomerIssue(BusinessObject, PropertyName, Message))
			Else
				Dim GuidIssue As String = GetKey(BusinessObject, PropertyName)
				If BusinessObject.ValidationIssues.Contains(GuidIssue) Then
					BusinessObject.ValidationIssues.Remove(GuidIssue)
				End If
			End If
		End Sub
	End Class

	''' <summary>
	''' Error issue that blocks deleting a price while cancellation fees exist. It uses the
	''' seven-argument base constructor, which also takes an empty string array.
	''' </summary>
	<Serializable()> _
	Public Class CanNotDeleteCancellationFeeExistsIssue
		Inherits Core.Validation.IssueBase

		Public Sub New(ByVal BusinessObject As Core.IBusinessObject)
			MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Can not delete. Cancellation Fee(s) exists for the price.", New String() {})
		End Sub
		Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CanNotDeleteCancellationFeeExistsIssue).FullName)
		End Function
		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
			If Expression Then
				BusinessObject.ValidationIssues.Add(New CanNotDeleteCancellationFeeExistsIssue(BusinessObject))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If
		End Sub
	End Class

	''' <summary>
	''' Error issue that blocks deleting a rate while products use it. It follows the same
	''' construction and Assert pattern as the cancellation-fee issue.
	''' </summary>
	<Serializable()> _
	Public Class CanNotDeleteProductsExistsIssue
		Inherits Core.Validation.IssueBase

		Public Sub New(ByVal BusinessObject As Core.IBusinessObject)
			MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Can not delete. Product(s) exists for the rate.", New String() {})
		End Sub
		Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CanNotDeleteProductsExistsIssue).FullName)
		End Function
		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
			If Expression Then
				BusinessObject.ValidationIssues.Add(New CanNotDeleteProductsExistsIssue(BusinessObject))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If
		End Sub
	End Class

	''' <summary>
	''' Error issue that blocks deleting a rate structure already used in a product setup. It has a
	''' fixed message and the standard add-or-remove Assert.
	''' </summary>
	<Serializable()> _
	Public Class CanNotDeleteRateStructureIssue
		Inherits Core.Validation.IssueBase

		Public Sub New(ByVal BusinessObject As Core.IBusinessObject)
			MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Rate Structure has been used in the database for a product setup and therefore cannot be deleted.", New String() {})
		End Sub
		Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CanNotDeleteRateStructureIssue).FullName)
		End Function
		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
			If Expression Then
				BusinessObject.ValidationIssues.Add(New CanNotDeleteRateStructureIssue(BusinessObject))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If
		End Sub
	End Class

	''' <summary>
	''' Error issue for a rate structure and rate code pair already defined for the product.
	''' </summary>
	<Serializable()> _
	Public Class RateStructureRateCodeAlreadyExistsIssue
		Inherits Core.Validation.IssueBase

		Public Sub New(ByVal BusinessObject As Core.IBusinessObject)
			MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "The selected rate stucture and rate code definition already exists for the product.", New String() {})
		End Sub
		Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(RateStructureRateCodeAlreadyExistsIssue).FullName)
		End Function
		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
			If Expression Then
				' Adds only when nothing is stored under the key yet, so repeated true asserts
				' keep the issue already present instead of adding another.
				If Not BusinessObject.ValidationIssues.Contains(GetKey(BusinessObject)) Then
					BusinessObject.ValidationIssues.Add(New RateStructureRateCodeAlreadyExistsIssue(BusinessObject))
				End If
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If
		End Sub

	End Class

	''' <summary>
	''' Error issue warning that locking a currency makes other currencies' pricing ignored. Its
	''' Assert can drop the issue straight after raising it once it has been responded to.
	''' </summary>
	<Serializable()> _
	Public Class OtherCurrencyPricingExists
		Inherits Core.Validation.IssueBase

		Public Sub New(ByVal BusinessObject As Core.IBusinessObject)
			MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "You have chosen to lock this currency for the product, pricing already defined for other currencies will be ignored.", New String() {})
		End Sub
		Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(OtherCurrencyPricingExists).FullName)
		End Function
		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
			If Expression Then
				BusinessObject.ValidationIssues.Add(New OtherCurrencyPricingExists(BusinessObject))
				' After the add, reads whatever issue is stored under the key. If its Responded
				' flag is set, removes it, so a true Expression can still end with no issue
				' present.
				If BusinessObject.ValidationIssues.Contains(GetKey(BusinessObject)) Then
					If BusinessObject.ValidationIssues.Item(GetKey(BusinessObject)).Responded = True Then

						BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
					End If
				End If
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))

			End If

		End Sub
	End Class

	''' <summary>
	''' Error issue for a component locked to a different currency from the product. It uses the
	''' same respond-then-drop Assert as the other-currency issue.
	''' </summary>
	<Serializable()> _
	Public Class LockedCurrencyMismatchIssue
		Inherits Core.Validation.IssueBase

		Public Sub New(ByVal BusinessObject As Core.IBusinessObject)
			MyBase.New(BusinessObject)
			Severity = Core.Validation.IssueSeverityEnum.Error
			ResponseRequired = False
			Caption = "Locked currency mismatch issue "
			Message = "The component you have chosen is locked to a different curreny. The currency locked to the component has to match the currency  of the product."
		End Sub
		Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(LockedCurrencyMismatchIssue).FullName)
		End Function
		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
			If Expression Then
				BusinessObject.ValidationIssues.Add(New LockedCurrencyMismatchIssue(BusinessObject))
				' As in the other-currency issue, a responded entry under this key is removed
				' right after the add.
				If BusinessObject.ValidationIssues.Contains(GetKey(BusinessObject)) Then
					If BusinessObject.ValidationIssues.Item(GetKey(BusinessObject)).Responded = True Then

						BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
					End If
				End If
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))

			End If

		End Sub
	End Class

	''' <summary>
	''' Error issue raised on a collection when its components are locked to more than one currency.
	''' </summary>
	<Serializable()>
	Public Class ConflictingLockedCurrencyForComponent
		Inherits Core.Validation.IssueBase
		''' <summary>
		''' The collection argument is not passed on; the base receives Nothing, so the issue has no
		''' owning object.
		''' </summary>
		Public Sub New(ByVal BusinessObjectCollection As Core.IBusinessObjectCollection)
			MyBase.New(Nothing)

			Severity = Core.Validation.IssueSeverityEnum.Error
			ResponseRequired = False
			Caption = "Components are locked to multiple currency issue "
			Message = "The components added to this product have conflicting locked currencies.All components have to be locked to a single currency"

		End Sub
		''' <summary>
		''' Ignores its argument and always returns ":&lt;type name&gt;:". The key is the same for
		''' every collection, and each collection's own ValidationIssues tells them apart.
		''' </summary>
		Public Shared Function GetKey(ByVal BusinessObjectCollection As Core.IBusinessObjectCollection) As String
			Return String.Format("{0}:{1}:", "", GetType(ConflictingLockedCurrencyForComponent).FullName)
		End Function
		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObjectCollection As Core.IBusinessObjectCollection)
			' The key is built before the Nothing check. This works because GetKey never touches
			' the collection.
			Dim GuidIssue As String = GetKey(BusinessObjectCollection)
			' A Nothing collection makes Assert do nothing in either branch.
			If BusinessObjectCollection IsNot Nothing Then
				If Expression Then
					BusinessObjectCollection.ValidationIssues.Add(New ConflictingLockedCurrencyForComponent(BusinessObjectCollection))

				Else
					If BusinessObjectCollection.ValidationIssues.Contains(GuidIssue) Then
						BusinessObjectCollection.ValidationIssues.Remove(GuidIssue)
					End If
				End If
			End If
		End Sub
	End Class

	''' <summary>
	''' Built with Warning severity, the only issue here given that level, about marking a product
	''' one-price-only when several rate structures exist. Callers that treat only errors as
	''' blocking will let the save go ahead.
	''' </summary>
	<Serializable()> _
	Public Class CannotMarkOnePriceOnlyFlagIssue
		Inherits Core.Validation.IssueBase

		Public Sub New(ByVal BusinessObject As Core.IBusinessObject)
			MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Warning, Nothing, False, "More than one rate structure already exists, cannot mark this product as One price only.")
		End Sub
		Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
			Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotMarkOnePriceOnlyFlagIssue).FullName)
		End Function
		Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
			If Expression Then
				BusinessObject.ValidationIssues.Add(New CannotMarkOnePriceOnlyFlagIssue(BusinessObject))
			Else
				BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
			End If
		End Sub
	End Class

End Namespace
