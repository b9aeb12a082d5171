Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo
#Region "FundRasingIssue Criteria Tab"
#Region "InvalidPercentageIssue Class"
    ''' <summary>
    ''' Raised when the Percentage is not between 0 and 100.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Class InvalidPercentageIssue
        Inherits Validation.IssueBase

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Sub New(BusinessObject As IBusinessObject)
            ' The message has no format items, so String.Format returns it unchanged. Adding a
            ' brace to the text without doubling it would make String.Format throw
            ' FormatException.
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, , False, String.Format("Valid values for Percentage are between 0 and 100."))
        End Sub

        ''' <summary>
        ''' Generates the error key string based on the BusinessObject.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' With Nothing, the key has no Guid part and is not tied to any object. Assert never
            ' calls this with Nothing because it exits first.
            If BusinessObject Is Nothing Then Return String.Format("{0}:{1}:", String.Empty, GetType(InvalidPercentageIssue).FullName)
            ' The key is the Guid, a colon, the type's full name with its namespace, and a
            ' trailing colon. For an object whose Guid is g, this gives
            ' "g:<namespace>.InvalidPercentageIssue:". Assert removes by this string, so it must
            ' stay equal to the key the issue is stored under. The type name keeps issues of
            ' different classes on the same object apart.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidPercentageIssue).FullName)
        End Function

        ''' <summary>
        ''' Adds or removes the Issue from the associated BusinessObject based the expression result.
        ''' </summary>
        ''' <param name="Expression"></param>
        ''' <remarks></remarks>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            ' A Nothing object is ignored: nothing is added or removed and no exception is thrown.
            If BusinessObject Is Nothing Then Exit Sub

            ' Callers pass the failing condition. True attaches a new issue on every call, and
            ' False removes the issue by its per-object key.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidPercentageIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(InvalidPercentageIssue.GetKey(BusinessObject))
            End If
        End Sub

    End Class
#End Region
#Region "DuplicateStageIssue Class"
    ''' <summary>
    ''' Raised when a Plan has multiple versions of a Stage.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Class DuplicateStageIssue
        Inherits Validation.IssueBase

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, , False, String.Format("Duplicate Stage is not allowed for Plan Type."))
        End Sub

        ''' <summary>
        ''' Generates the error key string based on the BusinessObject.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' With Nothing, the key has no Guid part. Assert exits before using it with Nothing.
            If BusinessObject Is Nothing Then Return String.Format("{0}:{1}:", String.Empty, GetType(DuplicateStageIssue).FullName)
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DuplicateStageIssue).FullName)
        End Function

        ''' <summary>
        ''' Adds or removes the Issue from the associated BusinessObject based the expression result.
        ''' </summary>
        ''' <param name="Expression"></param>
        ''' <remarks></remarks>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If BusinessObject Is Nothing Then Exit Sub

            If Expression Then
                ' The key is per object, so duplicate stages on two different plans give two
                ' independent issues. Clearing one plan does not touch the other.
                BusinessObject.ValidationIssues.Add(New DuplicateStageIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(DuplicateStageIssue.GetKey(BusinessObject))
            End If
        End Sub

    End Class
#End Region
#Region "AtLeastOnePlanStageNeedToBeDefinedIssue Class"
    ''' <summary>
    ''' Raised when no Plan Stage has yet been defined.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Class AtLeastOnePlanStageNeedToBeDefinedIssue
        Inherits Validation.IssueBase

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, , False, String.Format("At least one Moves Plan Stage needs to be defined."))
        End Sub

        ''' <summary>
        ''' Generates the error key string based on the BusinessObject.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' This class has no Nothing check. GetKey throws NullReferenceException when
            ' BusinessObject is Nothing, unlike the percentage and stage issues above.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AtLeastOnePlanStageNeedToBeDefinedIssue).FullName)
        End Function

        ''' <summary>
        ''' Adds or removes the Issue from the associated BusinessObject based the expression result.
        ''' </summary>
        ''' <param name="Expression"></param>
        ''' <remarks></remarks>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)

            ' BusinessObject must not be Nothing. There is no early exit, so both branches
            ' dereference it.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New AtLeastOnePlanStageNeedToBeDefinedIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(AtLeastOnePlanStageNeedToBeDefinedIssue.GetKey(BusinessObject))
            End If
        End Sub

    End Class
#End Region
#Region "InvalidTemplateIssue Class"
    ''' <summary>
    ''' Raised when at PostValidate time if there is no programmatical way to understand the applicable Template.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Class InvalidTemplateIssue
        Inherits Validation.IssueBase

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, , False, String.Format("The Template you are trying to assign is invalid."))
        End Sub

        ''' <summary>
        ''' Generates the error key string based on the BusinessObject.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' With Nothing, the key has no Guid part. Assert exits before using it with Nothing.
            If BusinessObject Is Nothing Then Return String.Format("{0}:{1}:", String.Empty, GetType(InvalidTemplateIssue).FullName)
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidTemplateIssue).FullName)
        End Function

        ''' <summary>
        ''' Adds or removes the Issue from the associated BusinessObject based the expression result.
        ''' </summary>
        ''' <param name="Expression"></param>
        ''' <remarks></remarks>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If BusinessObject Is Nothing Then Exit Sub

            ' True attaches the issue, and False removes it by key. A Nothing object was already
            ' skipped above.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidTemplateIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(InvalidTemplateIssue.GetKey(BusinessObject))
            End If
        End Sub

    End Class
#End Region
#Region "TemplateForPlanAlreadyExistsIssue Class"
    ''' <summary>
    ''' Raised when Template for plan Type has already been assigned tothe lead(card).
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Class TemplateForPlanAlreadyExistsIssue
        Inherits Validation.IssueBase

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, , False, String.Format("A Template already exists for a plan you are trying to assign."))
        End Sub

        ''' <summary>
        ''' Generates the error key string based on the BusinessObject.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            If BusinessObject Is Nothing Then Return String.Format("{0}:{1}:", String.Empty, GetType(TemplateForPlanAlreadyExistsIssue).FullName)
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(TemplateForPlanAlreadyExistsIssue).FullName)
        End Function

        ''' <summary>
        ''' Adds or removes the Issue from the associated BusinessObject based the expression result.
        ''' </summary>
        ''' <param name="Expression"></param>
        ''' <remarks></remarks>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If BusinessObject Is Nothing Then Exit Sub

            ' True attaches the issue, and False removes it by key. This key is per type, so it
            ' does not clear PlanAlreadyExistsIssue on the same object.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New TemplateForPlanAlreadyExistsIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(TemplateForPlanAlreadyExistsIssue.GetKey(BusinessObject))
            End If
        End Sub

    End Class
#End Region
#Region "PlanAlreadyExistsIssue Class"
    ''' <summary>
    ''' Raised when Plan assigned to the lead(card) already exists.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Class PlanAlreadyExistsIssue
        Inherits Validation.IssueBase

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, , False, String.Format("The Plan your are trying to assign already exists for the constituent."))
        End Sub

        ''' <summary>
        ''' Generates the error key string based on the BusinessObject.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            If BusinessObject Is Nothing Then Return String.Format("{0}:{1}:", String.Empty, GetType(PlanAlreadyExistsIssue).FullName)
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PlanAlreadyExistsIssue).FullName)
        End Function

        ''' <summary>
        ''' Adds or removes the Issue from the associated BusinessObject based the expression result.
        ''' </summary>
        ''' <param name="Expression"></param>
        ''' <remarks></remarks>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If BusinessObject Is Nothing Then Exit Sub

            ' True attaches the issue, and False removes it by key. This key is per type, so it
            ' does not clear TemplateForPlanAlreadyExistsIssue on the same object.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New PlanAlreadyExistsIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(PlanAlreadyExistsIssue.GetKey(BusinessObject))
            End If
        End Sub

    End Class
#End Region
#Region "TaskAlreadyReferencedIssue Class"
    ''' <summary>
    ''' Raised when Task is already used in the template for other Plan types.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Partial Public Class TaskAlreadyReferencedIssue
        Inherits Validation.YesNoIssue
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty)
            Me.Message = "This task is already used in the template for other plan types. Do you want to continue?"
        End Sub

        ''' <summary>
        ''' Generates the error key string based on the BusinessObject.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' Shadows hides the YesNoIssue member of the same name. A call through a
            ' YesNoIssue-typed reference still reaches the base version, so Assert calls this
            ' class's GetKey by its own name to build the key it removes.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(TaskAlreadyReferencedIssue).FullName)
        End Function

        ''' <summary>
        ''' Adds or removes the Issue from the associated BusinessObject based the expression result.
        ''' </summary>
        ''' <param name="Expression"></param>
        ''' <remarks></remarks>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            ' Only Assert guards against Nothing in this class. GetKey called directly with
            ' Nothing throws NullReferenceException on the Guid access.
            If BusinessObject Is Nothing Then Exit Sub

            If Expression Then
                BusinessObject.ValidationIssues.Add(New TaskAlreadyReferencedIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(TaskAlreadyReferencedIssue.GetKey(BusinessObject))
            End If
        End Sub

    End Class
#End Region
#Region "TaskActivitiesExistIssue Class"
    ''' <summary>
    ''' Raised when Task is already used in the template and activities exist for Task.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Partial Public Class TaskActivitiesExistIssue
        Inherits Validation.YesNoIssue
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty)
            Me.Message = "This task is used in the template and activities exist for it. Do you want to continue?"
        End Sub

        ''' <summary>
        ''' Generates the error key string based on the BusinessObject.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' This key uses the shadowing function, not the base YesNoIssue member, and like
            ' TaskAlreadyReferencedIssue it has no Nothing check.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(TaskActivitiesExistIssue).FullName)
        End Function

        ''' <summary>
        ''' Adds or removes the Issue from the associated BusinessObject based the expression result.
        ''' </summary>
        ''' <param name="Expression"></param>
        ''' <remarks></remarks>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If BusinessObject Is Nothing Then Exit Sub

            If Expression Then
                BusinessObject.ValidationIssues.Add(New TaskActivitiesExistIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(TaskActivitiesExistIssue.GetKey(BusinessObject))
            End If
        End Sub

    End Class
#End Region
#Region "ProjectedCompletionDateExistsIssue Class"
    ''' <summary>
    ''' Raised when projected date exists at Prospect Plan.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Partial Public Class ProjectedCompletionDateExistsIssue
        Inherits Validation.YesNoIssue
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty)
            Me.Message = "A projected completion date already exists for this plan. Do you want to continue?"
        End Sub

        ''' <summary>
        ''' Generates the error key string based on the BusinessObject.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' Unlike the other two YesNoIssue classes, this GetKey handles Nothing. Assert still
            ' exits before reaching it with Nothing.
            If BusinessObject Is Nothing Then Return String.Format("{0}:{1}:", String.Empty, GetType(ProjectedCompletionDateExistsIssue).FullName)
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ProjectedCompletionDateExistsIssue).FullName)
        End Function

        ''' <summary>
        ''' Adds or removes the Issue from the associated BusinessObject based the expression result.
        ''' </summary>
        ''' <param name="Expression"></param>
        ''' <remarks></remarks>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If BusinessObject Is Nothing Then Exit Sub

            ' True attaches the confirmation issue. False removes it by key, and a Nothing object
            ' was already skipped above.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New ProjectedCompletionDateExistsIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(ProjectedCompletionDateExistsIssue.GetKey(BusinessObject))
            End If
        End Sub

    End Class
#End Region
#Region "SolicitorNotAssignedIssue Class"
    ''' <summary>
    ''' Raised while trying to add new Prospect Plan, without assigning Solicitor.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Class SolicitorNotAssignedIssue
        Inherits Validation.IssueBase

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, , False, String.Format("Solicitor not yet assigned. Solicitor must be assigned before a plan can be created for the propect."))
        End Sub

        ''' <summary>
        ''' Generates the error key string based on the BusinessObject.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            If BusinessObject Is Nothing Then Return String.Format("{0}:{1}:", String.Empty, GetType(SolicitorNotAssignedIssue).FullName)
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(SolicitorNotAssignedIssue).FullName)
        End Function

        ''' <summary>
        ''' Adds or removes the Issue from the associated BusinessObject based the expression result.
        ''' </summary>
        ''' <param name="Expression"></param>
        ''' <remarks></remarks>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If BusinessObject Is Nothing Then Exit Sub

            ' Callers pass True when no solicitor is assigned. False removes the issue by key.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New SolicitorNotAssignedIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(SolicitorNotAssignedIssue.GetKey(BusinessObject))
            End If
        End Sub

    End Class
#End Region
#Region "ChangeSolicitorConfirmationIssue"
    ''' <summary>
    ''' Raised when the assigned solicitor for a prospect is being changed.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Class ChangeSolicitorConfirmationIssue
        Inherits Validation.IssueBase
        ''' <summary>
        ''' This field is reused for every response built in the constructor. After construction it
        ''' refers to the last response added, not to the default.
        ''' </summary>
        Private oResponse As Validation.IssueResponse

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)
            ' With Confirmation severity and ResponseRequired set, this issue asks the user to
            ' pick one of the responses added below instead of only reporting an error.
            Me.Severity = Validation.IssueSeverityEnum.Question
            Me.ResponseRequired = True
            Me.Caption = "Change Solicitor Confirmation Issue"
            Me.Message = "An assigned solictior for this prospect is being changed. What do you want to do?"
            ' Yes assigns the new solicitor and ends the previous assignments and relationships.
            ' YesToAll assigns the new one and keeps the previous ones current. NoToAll leaves the
            ' solicitor unchanged. Code that reads the answer must treat the three
            ' StandardResponseEnum values with exactly these meanings, so changing an enum value
            ' here changes what the chosen option does.
            oResponse = New Validation.IssueResponse(CALNENIX.API.Core.Validation.StandardResponseEnum.Yes, , "Assign the new solicitor, end the previous solicitor assignment(s) and end the fundraising solicitor/prospect relationships for the previous solicitor. ")
            Me.Responses.Add(oResponse)
            ' Yes is the default, so accepting the default ends the previous solicitor's
            ' assignments and relationships rather than keeping them.
            Me.Responses.DefaultResponse = oResponse

            ' YesToAll keeps the previous assignments active alongside the new one and is not the
            ' default.
            oResponse = New Validation.IssueResponse(CALNENIX.API.Core.Validation.StandardResponseEnum.YesToAll, , "Assign the new solicitor but leave the previous solicitor assignment(s) to the prospect and fundraising solicitor/prospect relationships as current and active.")
            Me.Responses.Add(oResponse)

            ' NoToAll is the only response that leaves the current solicitor assignment as it is.
            oResponse = New Validation.IssueResponse(CALNENIX.API.Core.Validation.StandardResponseEnum.NoToAll, , "Do not assign new solicitor. ")
            Me.Responses.Add(oResponse)
        End Sub

        ''' <summary>
        ''' Generates the error key string based on the BusinessObject.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' This GetKey has no Nothing check, so it throws NullReferenceException if called
            ' directly with Nothing. Assert exits first.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ChangeSolicitorConfirmationIssue).FullName)
        End Function

        ''' <summary>
        ''' Adds or removes the Issue from the associated BusinessObject based the expression result.
        ''' </summary>
        ''' <param name="Expression"></param>
        ''' <remarks></remarks>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If BusinessObject Is Nothing Then Exit Sub

            ' Each True call builds a new issue with a fresh set of three responses. False removes
            ' it by key.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New ChangeSolicitorConfirmationIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(ChangeSolicitorConfirmationIssue.GetKey(BusinessObject))
            End If
        End Sub

    End Class
#End Region
#Region "TemplateAlreadyAssignedIssue"
    ''' <summary>
    ''' Raised while trying to add new Prospect Plan, with tasks.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Class TemplateAlreadyAssignedIssue
        Inherits Validation.IssueBase
        ''' <summary>
        ''' This field is reused for both responses. After construction it refers to the Ok
        ''' response, not to the default.
        ''' </summary>
        Private oResponse As Validation.IssueResponse

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)
            Me.Severity = Validation.IssueSeverityEnum.Question
            Me.ResponseRequired = True
            Me.Caption = "Template Already Assigned Issue"
            Me.Message = "Template has already been assigned to this prospect and tasks have been created. What do you want to do?"
            ' No keeps the existing tasks and Ok deletes them and creates new ones from the
            ' current template. Code that reads the answer must keep this mapping, because Ok is
            ' the choice that removes tasks.
            oResponse = New Validation.IssueResponse(CALNENIX.API.Core.Validation.StandardResponseEnum.No, , "Retain existing tasks already asssigned.")
            Me.Responses.Add(oResponse)
            ' The default is the response that keeps the existing tasks, so accepting the default
            ' leaves the tasks untouched.
            Me.Responses.DefaultResponse = oResponse

            oResponse = New Validation.IssueResponse(CALNENIX.API.Core.Validation.StandardResponseEnum.Ok, , "Delete old tasks and Create new tasks based on current template. ")
            Me.Responses.Add(oResponse)
        End Sub

        ''' <summary>
        ''' Generates the error key string based on the BusinessObject.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' This GetKey has no Nothing check. Assert exits before calling it with Nothing.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(TemplateAlreadyAssignedIssue).FullName)
        End Function

        ''' <summary>
        ''' Adds or removes the Issue from the associated BusinessObject based the expression result.
        ''' </summary>
        ''' <param name="Expression"></param>
        ''' <remarks></remarks>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If BusinessObject Is Nothing Then Exit Sub

            ' Each True call builds a new issue with both responses. False removes it by key.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New TemplateAlreadyAssignedIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(TemplateAlreadyAssignedIssue.GetKey(BusinessObject))
            End If
        End Sub

    End Class
#End Region
#Region "TasksCannotBeChangedIssue Class"
    ''' <summary>
    ''' Raised when existing tasks for a prospect are changed while the plan is set as complete.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Class TasksCannotBeChangedIssue
        Inherits Validation.IssueBase

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, , False, String.Format("Existing tasks for prospect cannot be changed when plan is set as complete."))
        End Sub

        ''' <summary>
        ''' Generates the error key string based on the BusinessObject.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            If BusinessObject Is Nothing Then Return String.Format("{0}:{1}:", String.Empty, GetType(TasksCannotBeChangedIssue).FullName)
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(TasksCannotBeChangedIssue).FullName)
        End Function

        ''' <summary>
        ''' Adds or removes the Issue from the associated BusinessObject based the expression result.
        ''' </summary>
        ''' <param name="Expression"></param>
        ''' <remarks></remarks>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If BusinessObject Is Nothing Then Exit Sub

            ' Callers pass True when tasks are changed while the plan is complete. False removes
            ' the issue by key.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New TasksCannotBeChangedIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(TasksCannotBeChangedIssue.GetKey(BusinessObject))
            End If
        End Sub

    End Class
#End Region
#Region "InvalidMinimumBidAmountIssue Class"
    ''' <summary>
    ''' Raised when Minimum Bid Amount is zero.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Class InvalidMinimumBidAmountIssue
        Inherits Validation.IssueBase

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Sub New(BusinessObject As IBusinessObject)
            ' The message asks only for a non-zero value. Whether negative amounts are rejected
            ' depends on the expression the caller passes.
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, , False, String.Format("Minimum Bid Amount should be a non-zero value."))
        End Sub

        ''' <summary>
        ''' Generates the error key string based on the BusinessObject.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            If BusinessObject Is Nothing Then Return String.Format("{0}:{1}:", String.Empty, GetType(InvalidMinimumBidAmountIssue).FullName)
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidMinimumBidAmountIssue).FullName)
        End Function

        ''' <summary>
        ''' Adds or removes the Issue from the associated BusinessObject based the expression result.
        ''' </summary>
        ''' <param name="Expression"></param>
        ''' <remarks></remarks>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If BusinessObject Is Nothing Then Exit Sub

            ' Callers pass True for a zero minimum bid. False removes the issue by key.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidMinimumBidAmountIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(InvalidMinimumBidAmountIssue.GetKey(BusinessObject))
            End If
        End Sub

    End Class
#End Region
#Region "InvalidGuaranteedBidAmountIssue Class"
    ''' <summary>
    ''' Raised when Guaranteed Bid Amount is not greater than Minimum Bid Amount.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Class InvalidGuaranteedBidAmountIssue
        Inherits Validation.IssueBase

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Sub New(BusinessObject As IBusinessObject)
            ' The message requires strictly greater. With a minimum of 100, a guaranteed amount of
            ' 100 should assert True and 101 should assert False.
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, , False, String.Format("Guaranteed Bid Amount should be greater than Minimum Bid Amount."))
        End Sub

        ''' <summary>
        ''' Generates the error key string based on the BusinessObject.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            If BusinessObject Is Nothing Then Return String.Format("{0}:{1}:", String.Empty, GetType(InvalidGuaranteedBidAmountIssue).FullName)
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidGuaranteedBidAmountIssue).FullName)
        End Function

        ''' <summary>
        ''' Adds or removes the Issue from the associated BusinessObject based the expression result.
        ''' </summary>
        ''' <param name="Expression"></param>
        ''' <remarks></remarks>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If BusinessObject Is Nothing Then Exit Sub

            ' Callers pass True when the guaranteed amount is not above the minimum. False removes
            ' the issue by key.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidGuaranteedBidAmountIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(InvalidGuaranteedBidAmountIssue.GetKey(BusinessObject))
            End If
        End Sub

    End Class
#End Region
#Region "MinimumRaiseAmountIssue Class"
    ''' <summary>
    ''' Raised when Minimum raise Amount is zero.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Class MinimumRaiseAmountIssue
        Inherits Validation.IssueBase

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Sub New(BusinessObject As IBusinessObject)
            ' As with the minimum bid, the rule in the message is non-zero. Zero should assert
            ' True and any other value False.
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, , False, String.Format("Minimum Raise Amount should be a non-zero value."))
        End Sub

        ''' <summary>
        ''' Generates the error key string based on the BusinessObject.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            If BusinessObject Is Nothing Then Return String.Format("{0}:{1}:", String.Empty, GetType(MinimumRaiseAmountIssue).FullName)
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(MinimumRaiseAmountIssue).FullName)
        End Function

        ''' <summary>
        ''' Adds or removes the Issue from the associated BusinessObject based the expression result.
        ''' </summary>
        ''' <param name="Expression"></param>
        ''' <remarks></remarks>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If BusinessObject Is Nothing Then Exit Sub

            ' Callers pass True for a zero minimum raise amount. False removes the issue by key.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New MinimumRaiseAmountIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(MinimumRaiseAmountIssue.GetKey(BusinessObject))
            End If
        End Sub

    End Class
#End Region
#End Region

#Region "SolicitationInfoTab Issues"
#Region "Suggestion Date Not Entered Issue"
    ''' <summary>
    ''' Raised when Solicitation Info validate time if suggestion date not entered
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Class SuggestionDateNotEntered
        Inherits Validation.IssueBase

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Sub New(ByRef BusinessObject As IBusinessObject)
            ' ByRef is only forwarded to the base constructor. The reference is not replaced here.
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, , False, String.Format("Please enter suggested date."))
        End Sub

        ''' <summary>
        ''' Generates the error key string based on the BusinessObject.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(SuggestionDateNotEntered).FullName)
        End Function

        ''' <summary>
        ''' Adds or removes the Issue from the associated BusinessObject based the expression result.
        ''' </summary>
        ''' <param name="Expression"></param>
        ''' <remarks></remarks>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As IBusinessObject)

            ' BusinessObject must not be Nothing, since there is no early exit. It is passed ByRef
            ' but only read, so the caller's variable keeps the same object.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New SuggestionDateNotEntered(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(SuggestionDateNotEntered.GetKey(BusinessObject))
            End If
        End Sub

    End Class
#End Region
#Region "Nomination Date Not Entered Issue"
    ''' <summary>
    ''' Raised when Solicitation Info validate time if Nomination date not entered
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Class NominationDateNotEntered
        Inherits Validation.IssueBase

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Sub New(ByRef BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, , False, String.Format("Please enter nominated date."))
        End Sub

        ''' <summary>
        ''' Generates the error key string based on the BusinessObject.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(NominationDateNotEntered).FullName)
        End Function

        ''' <summary>
        ''' Adds or removes the Issue from the associated BusinessObject based the expression result.
        ''' </summary>
        ''' <param name="Expression"></param>
        ''' <remarks></remarks>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As IBusinessObject)

            ' The same precondition as the suggested-date issue applies: a Nothing object throws
            ' NullReferenceException on ValidationIssues.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New NominationDateNotEntered(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(NominationDateNotEntered.GetKey(BusinessObject))
            End If
        End Sub

    End Class
#End Region
#Region "Term Begin Date Not Entered Issue"
    ''' <summary>
    ''' Raised when Solicitation Info validate time if Term Begin Date not entered
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Class TermBeginDateNotEntered
        Inherits Validation.IssueBase

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Sub New(ByRef BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, , False, String.Format("Term Begin Date is required if Appointed Date is entered."))
        End Sub

        ''' <summary>
        ''' Generates the error key string based on the BusinessObject.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(TermBeginDateNotEntered).FullName)
        End Function

        ''' <summary>
        ''' Adds or removes the Issue from the associated BusinessObject based the expression result.
        ''' </summary>
        ''' <param name="Expression"></param>
        ''' <remarks></remarks>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As IBusinessObject)

            ' Callers pass True when an Appointed Date is entered without a Term Begin Date. The
            ' key is per object, so a False call clears it whichever date was fixed.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New TermBeginDateNotEntered(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(TermBeginDateNotEntered.GetKey(BusinessObject))
            End If
        End Sub

    End Class
#End Region
#Region "Suggested By or Nominated by customer is required Issue"
    ''' <summary>
    ''' Raised when Solicitation Info validate time if Suggested By or Nominated by customer is required
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Class SuggestedandNominatedNotEntered
        Inherits Validation.IssueBase

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Sub New(ByRef BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, , False, String.Format("Please enter suggested by or nominated by customer."))
        End Sub

        ''' <summary>
        ''' Generates the error key string based on the BusinessObject.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(SuggestedandNominatedNotEntered).FullName)
        End Function

        ''' <summary>
        ''' Adds or removes the Issue from the associated BusinessObject based the expression result.
        ''' </summary>
        ''' <param name="Expression"></param>
        ''' <remarks></remarks>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As IBusinessObject)

            ' One issue covers both the suggested-by and nominated-by customer. Filling either one
            ' is expected to lead the caller to pass False.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New SuggestedandNominatedNotEntered(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(SuggestedandNominatedNotEntered.GetKey(BusinessObject))
            End If
        End Sub

    End Class
#End Region
#Region "Nominated by customer is required Issue"
    ''' <summary>
    ''' Raised when Solicitation Info validate time if nominated by customer is required
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Class NominatedbyNotEntered
        Inherits Validation.IssueBase

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Sub New(ByRef BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, , False, String.Format("If appointed date is defined, nominated by customer is required."))
        End Sub

        ''' <summary>
        ''' Generates the error key string based on the BusinessObject.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(NominatedbyNotEntered).FullName)
        End Function

        ''' <summary>
        ''' Adds or removes the Issue from the associated BusinessObject based the expression result.
        ''' </summary>
        ''' <param name="Expression"></param>
        ''' <remarks></remarks>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As IBusinessObject)

            ' BusinessObject must not be Nothing. The key is per object and type, so this issue
            ' and the suggested-or-nominated issue do not remove each other.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New NominatedbyNotEntered(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(NominatedbyNotEntered.GetKey(BusinessObject))
            End If
        End Sub

    End Class
#End Region
#End Region
    ''' <summary>
    ''' Raised when Date To is earlier than Date From. By the message, equal dates are allowed: only
    ''' Date To before Date From should assert True, for example From 10 and To 9 on the same month.
    ''' </summary>
    <Serializable()> _
    Public Class StartDateLessThenEndDate
        Inherits Validation.IssueBase

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, , False, String.Format("Date To cannot be less than Date From."))
        End Sub

        ''' <summary>
        ''' Generates the error key string based on the BusinessObject.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(StartDateLessThenEndDate).FullName)
        End Function

        ''' <summary>
        ''' Adds or removes the Issue from the associated BusinessObject based the expression result.
        ''' </summary>
        ''' <param name="Expression"></param>
        ''' <remarks></remarks>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)

            ' BusinessObject must not be Nothing. Unlike the criteria-tab issues, this Assert has
            ' no early exit.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New StartDateLessThenEndDate(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(StartDateLessThenEndDate.GetKey(BusinessObject))
            End If
        End Sub

    End Class
#Region "CannotChangeFieldIfApptDateIsNull Issue"
    ''' <summary>
    ''' Raised when a field is changed while the Appointed Date is not entered.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Partial Public Class CannotChangeFieldIfApptDateIsNull
        Inherits Validation.IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal pstrFieldName1 As String, ByVal pstrFieldName2 As String)
            MyBase.New(BusinessObject, String.Empty, Validation.IssueSeverityEnum.Error, Nothing, False, String.Format("{0} cannot be entered until {1} is entered.", pstrFieldName1, pstrFieldName2))
        End Sub

        ''' <summary>
        ''' Generates the error key string based on the BusinessObject.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotChangeFieldIfApptDateIsNull).FullName)
        End Function

        ''' <summary>
        ''' Adds or removes the Issue from the associated BusinessObject based the expression result.
        ''' </summary>
        ''' <param name="Expression"></param>
        ''' <remarks></remarks>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As IBusinessObject, ByVal pstrFieldName1 As String, ByVal pstrFieldName2 As String)

            ' BusinessObject must not be Nothing. It is passed ByRef but only read, never
            ' reassigned.
            If Expression Then
                ' The field names reach only the constructor. Two True calls with different field
                ' pairs for the same object share one GetKey value.
                BusinessObject.ValidationIssues.Add(New CannotChangeFieldIfApptDateIsNull(BusinessObject, pstrFieldName1, pstrFieldName2))
            Else
                ' The key ignores the field names. A False call therefore removes the issue
                ' whichever fields were passed when it was added, and only one such issue per
                ' object can be addressed by key.
                BusinessObject.ValidationIssues.Remove(CannotChangeFieldIfApptDateIsNull.GetKey(BusinessObject))
            End If
        End Sub

    End Class
#End Region
#Region "ContactInfoIsRequiredIssue Class"
    ''' <summary>
    ''' Raised when required contact information is missing.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Class ContactInfoIsRequiredIssue
        Inherits Validation.IssueBase

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Sub New(ByRef BusinessObject As IBusinessObject, ByVal pstrMessage As String)
            ' The caller's text is passed as given, without String.Format, so braces in it need no
            ' escaping.
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, , False, pstrMessage)
        End Sub

        ''' <summary>
        ''' Generates the error key string based on the BusinessObject.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ContactInfoIsRequiredIssue).FullName)
        End Function

        ''' <summary>
        ''' Adds or removes the Issue from the associated BusinessObject based the expression result.
        ''' </summary>
        ''' <param name="Expression"></param>
        ''' <remarks></remarks>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, strMessage As String)

            If Expression Then
                BusinessObject.ValidationIssues.Add(New ContactInfoIsRequiredIssue(BusinessObject, strMessage))
            Else
                ' The key ignores the message, so every ContactInfoIsRequiredIssue on one object
                ' shares it. A False call clears the issue whatever text was attached.
                BusinessObject.ValidationIssues.Remove(ContactInfoIsRequiredIssue.GetKey(BusinessObject))
            End If
        End Sub

    End Class
#End Region
#Region "ConstituentInfoIsRequiredIssue Class"
    ''' <summary>
    ''' Raised when required constituent information is missing.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Class ConstituentInfoIsRequiredIssue
        Inherits Validation.IssueBase

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Sub New(ByRef BusinessObject As IBusinessObject, ByVal pstrMessage As String)
            ' The caller supplies the whole message. An empty or Nothing message is forwarded
            ' unchanged.
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, , False, pstrMessage)
        End Sub

        ''' <summary>
        ''' Generates the error key string based on the BusinessObject.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ConstituentInfoIsRequiredIssue).FullName)
        End Function

        ''' <summary>
        ''' Adds or removes the Issue from the associated BusinessObject based the expression result.
        ''' </summary>
        ''' <param name="Expression"></param>
        ''' <remarks></remarks>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, strMessage As String)

            If Expression Then
                BusinessObject.ValidationIssues.Add(New ConstituentInfoIsRequiredIssue(BusinessObject, strMessage))
            Else
                ' The key ignores the message. A False call removes the issue regardless of which
                ' message was used when it was added.
                BusinessObject.ValidationIssues.Remove(ConstituentInfoIsRequiredIssue.GetKey(BusinessObject))
            End If
        End Sub

    End Class
#End Region
#Region "InvalidDestinationIssue Class"
    ''' <summary>
    ''' Raised When Destination is not valid while linking with the Parent Item shiping.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Class InvalidDestinationIssue
        Inherits Validation.IssueBase

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Sub New(ByRef BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, , False, String.Format("Destination location is Invalid."))
        End Sub

        ''' <summary>
        ''' Generates the error key string based on the BusinessObject.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidDestinationIssue).FullName)
        End Function

        ''' <summary>
        ''' Adds or removes the Issue from the associated BusinessObject based the expression result.
        ''' </summary>
        ''' <param name="Expression"></param>
        ''' <remarks></remarks>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)

            ' BusinessObject is ByVal here, while GetKey and the constructor take it ByRef. They
            ' receive this method's own copy of the reference, and nothing reassigns it. There is
            ' no Nothing check.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidDestinationIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(InvalidDestinationIssue.GetKey(BusinessObject))
            End If
        End Sub

    End Class
#End Region
#Region "InvalidProcurementItemQuantityIssue Class"
    ''' <summary>
    ''' Raised When difference between Order Qty and Sum of Child items linked as fulfillment is wrong.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Class InvalidProcurementItemQuantityIssue
        Inherits Validation.IssueBase

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Sub New(ByRef BusinessObject As IBusinessObject, ByVal strMessage As String)
            ' The message is passed straight through, with no String.Format, so the caller's text
            ' may contain braces.
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, , False, strMessage)
        End Sub

        ''' <summary>
        ''' Generates the error key string based on the BusinessObject.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidProcurementItemQuantityIssue).FullName)
        End Function

        ''' <summary>
        ''' Adds or removes the Issue from the associated BusinessObject based the expression result.
        ''' </summary>
        ''' <param name="Expression"></param>
        ''' <remarks></remarks>
        Public Shared Sub Assert(ByVal Expression As Boolean, BusinessObject As IBusinessObject, strMessage As String)

            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidProcurementItemQuantityIssue(BusinessObject, strMessage))
            Else
                ' The key ignores strMessage, so one key covers every quantity message on the
                ' object. A False call removes it whatever text it carried.
                BusinessObject.ValidationIssues.Remove(InvalidProcurementItemQuantityIssue.GetKey(BusinessObject))
            End If
        End Sub

    End Class
#End Region
End Namespace
