Imports CALNENIX.API.Generated
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.Common
Imports System.Runtime.Serialization

Namespace FundRaisingInfo

    ''' <summary>
    ''' Business object for a fundraising moves plan type. A new plan type must have a name not
    ''' already used in the same organization and unit. Validation requires at least one stage. A
    ''' saved plan type cannot be deleted once any prospect moves plan in the same organization and
    ''' unit uses it.
    ''' </summary>
    <Serializable()> _
    Public Class FundRaisingMovesPlanType
        Inherits Generated.FundRaisingInfo.FundRaisingMovesPlanType

        Private _CurrentStagesList As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypeStages = Nothing

#Region " Constructors "

        '*****************************************************************************************************
        'Purpose:           Base Constructor
        'Parameters:        Serialization parameters
        'Returns:           N/A
        '*****************************************************************************************************
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        '*****************************************************************************************************
        'Purpose:           Constructor to create a child instance with no loaded data buffer
        'Parameters:        N/A
        'Returns:           N/A
        '*****************************************************************************************************
        Public Sub New()
        End Sub

        '*****************************************************************************************************
        'Purpose:           Constructor to create a child instance with no loaded data buffer
        'Parameters:        Owner Collection Container instance
        'Returns:           N/A
        '*****************************************************************************************************
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        '*****************************************************************************************************
        'Purpose:           Constructor to create a child instance with a loaded data buffer
        'Parameters:        Owner Collection Container instance, DataRow Instance
        'Returns:           N/A
        '*****************************************************************************************************
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        '*****************************************************************************************************
        'Purpose:           Constructor to satisfy overloading
        'Parameters:        Schema Instance
        'Returns:           N/A
        '*****************************************************************************************************
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

#Region " Place Customizations Here...."

#Region " Properties "

        '*****************************************************************************************************
        'Purpose:           Method to handle when the MovesPlantype is set and raises an exception
        'Parameters:        Moves Plan Type value
        'Returns:           N/A
        '*****************************************************************************************************
        Public Overrides Property MovesPlanType() As String
            Get
                Return MyBase.MovesPlanType
            End Get
            Set(ByVal Value As String)
                'Does the Fundraising Moves Plan Type already exist?
                If IsNewObjectFlag Then
                    ' Only new records are checked for a duplicate name, so renaming a saved plan
                    ' type skips the lookup. The lookup receives the upper-cased value, and
                    ' setting Nothing on a new record throws at ToUpper.
                    If DoesPlanTypeAlreadyExist(Value.ToUpper) Then
                        Value = ""
                        ' A duplicate name is never stored, so the base value keeps whatever it
                        ' held before. The issue is asserted and then removed from
                        ' ValidationIssues by its key, so it does not stay in the list.
                        PlanTypeAlreadyExistIssue.Assert(True, Me)
                        ValidationIssues.Remove(PlanTypeAlreadyExistIssue.GetKey(Me))
                    Else
                        MyBase.MovesPlanType = Value
                    End If
                Else
                    ' Saved records assign the name directly, with no duplicate lookup.
                    MyBase.MovesPlanType = Value
                End If
            End Set
        End Property

#End Region

#Region " Plan Built Methods "

        '*****************************************************************************************************
        'Purpose:           Method to handle validation for the moves plan type
        'Parameters:        N/A
        'Returns:           N/A
        '*****************************************************************************************************
        Public Overrides Sub Validate()

            'Base method
            MyBase.Validate()

            'Clear Issue Rule
            If ValidationIssues.Count > 0 Then
                Dim ShortCounter As Short
                ' These three issue types come from the MovesPlanType setter and CanDelete, not
                ' from Validate, so they are cleared on each pass to avoid carrying old ones
                ' forward. The loop counts down because each Remove shifts the higher indices, and
                ' counting backward keeps the indices not yet visited valid.
                For ShortCounter = CShort(ValidationIssues.Count - 1) To 0 Step -1

                    'Remove Rule
                    If TypeOf ValidationIssues(ShortCounter) Is CannotDeleteStagesDefinedforPlanTypeIssue Then
                        ValidationIssues.Remove(ValidationIssues(ShortCounter).Key)
                    ElseIf TypeOf ValidationIssues(ShortCounter) Is CannotDeletePlanTypeIssue Then
                        ValidationIssues.Remove(ValidationIssues(ShortCounter).Key)
                    ElseIf TypeOf ValidationIssues(ShortCounter) Is PlanTypeAlreadyExistIssue Then
                        ValidationIssues.Remove(ValidationIssues(ShortCounter).Key)
                    End If
                Next
            End If

            'At Least 1 Stage Defined for Plan Type required
            AtLeastOnePlanStageNeedToBeDefinedIssue.Assert(Stages.Count = 0, Me)

        End Sub

        '*****************************************************************************************************
        'Purpose:           Property to determine if business object can be deleted
        'Parameters:        none
        'Returns:           Boolean value indicating if deletable
        '*****************************************************************************************************
        Public Overrides ReadOnly Property CanDelete() As Boolean
            Get

                'Base CanDelete Property
                Dim BooleanCanDelete As Boolean = MyBase.CanDelete

                'Does Fundraising Move Plan Type exist as a saved record type at the moves plan level
                If IsNewObjectFlag = False Then
                    ' A new record cannot be referenced by a moves plan yet, so only saved records
                    ' query the data store. Each read of CanDelete runs the query and can assert
                    ' the issue again, which is why Validate clears it.
                    If DoesPlanTypeExistInProspectMovesPlans() Then
                        CannotDeletePlanTypeIssue.Assert(True, Me)
                        BooleanCanDelete = False
                    End If
                End If

                Return BooleanCanDelete
            End Get
        End Property

        '*****************************************************************************************************
        'Purpose:           Property to determine if moves plan type has an active stage
        'Parameters:        none
        'Returns:           Boolean value indicating if active stage
        '*****************************************************************************************************
        Public Overrides ReadOnly Property HasActiveMovesStage() As Boolean
            Get
                ' Defaults to False, so a plan type with no stages, or with no active stage,
                ' reports no active stage.
                Dim BooleanHasActiveStage As Boolean
                Dim FundRaisingMovesPlanTypeStage As IFundRaisingMovesPlanTypeStage
                If Stages.Count > 0 Then
                    For Each FundRaisingMovesPlanTypeStage In Stages

                        'Does the stage have an active flag
                        If FundRaisingMovesPlanTypeStage.ActiveFlag Then
                            BooleanHasActiveStage = True
                        End If
                    Next
                End If
                Return BooleanHasActiveStage
            End Get
        End Property

        '*****************************************************************************************************
        'Purpose:           Method to determine if the plan type is used by a prospect moves plan
        'Parameters:        N/A
        'Returns:           Boolean value indicating if a moves plan was found
        '*****************************************************************************************************
        Private Function DoesPlanTypeExistInProspectMovesPlans() As Boolean

            'Declare Defaults
            Dim MovesPlanFound As Boolean = False

            'Get the Fundraising Prospect Moves Plans Collection
            Dim Prospectmovesplans As IFundRaisingProspectMovesPlans = DirectCast(GetCollection(NamespaceEnum.FundRaisingInfo, "FundRaisingProspectMovesPlans"), IFundRaisingProspectMovesPlans)

            'Filter collection by Organization/OrganizationUnit + MovesPlanType
            With Prospectmovesplans
                ' Any prospect moves plan with the same organization, unit and plan type counts as
                ' a use. A single match is enough to block deletion.
                .Filter.Add("OrganizationID", OrganizationId)
                .Filter.Add("OrganizationUnitID", OrganizationUnitId)
                .Filter.Add(New FilterItem(DirectCast(.Schema, IPropertyInfoList)("MovesPlanType"), MovesPlanType))

                'Fill the Collection
                .Fill()

                'Records exists?
                If .Count > 0 Then
                    MovesPlanFound = True
                End If
            End With

            Return MovesPlanFound

        End Function

        '*****************************************************************************************************
        'Purpose:           Method to determine if the plan type already exists
        'Parameters:        Moves Plan Type value
        'Returns:           Boolean value indicating if the plan type exists
        '*****************************************************************************************************
        Private Function DoesPlanTypeAlreadyExist(ByVal strMovesPlanType As String) As Boolean

            'Declare Defaults
            Dim bResult As Boolean = False

            'Get the Fundraising Moves Plan Types Collection
            Dim PlanTypes As IFundRaisingMovesPlanTypes = DirectCast(GetCollection(NamespaceEnum.FundRaisingInfo, "FundRaisingMovesPlanTypes"), IFundRaisingMovesPlanTypes)

            'Filter collection by Organization/OrganizationUnit + MovesPlanType
            With PlanTypes
                ' The search is scoped to this organization and unit, so the same name may exist
                ' under another unit. The record being built is not excluded from the results,
                ' which is why only new records call this.
                .Filter.Add("OrganizationID", OrganizationId)
                .Filter.Add("OrganizationUnitID", OrganizationUnitId)
                .Filter.Add(New FilterItem(DirectCast(.Schema, IPropertyInfoList)("MovesPlanType"), strMovesPlanType))


                'Fill the Collection
                .Fill()

                'Records exists?
                If .Count > 0 Then
                    bResult = True
                End If
            End With

            Return bResult

        End Function

#End Region

#End Region

    End Class

End Namespace
