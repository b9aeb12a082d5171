Imports CALNENIX.API.Generated
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.Common
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace FundRaisingInfo

    ''' <summary>
    ''' Business object for one stage of a plan type. Within the owning collection, SortOrder is
    ''' kept as a contiguous sequence from 1 to Count. Moving one stage shifts the stages between
    ''' its old and new positions. PipelinePercent must lie between 0 and 100 inclusive. Stages may
    ''' not repeat within the same organization, unit, plan type and stage code.
    ''' </summary>
    <Serializable()> _
    Public Class FundRaisingMovesPlanTypeStage
        Inherits Generated.FundRaisingInfo.FundRaisingMovesPlanTypeStage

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
        'Purpose:           Method to set the SortOrder which handles the repositioning
        'Parameters:        none
        'Returns:           None
        '*****************************************************************************************************
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            ' The start position is written through MyBase, so the overridden setter does not
            ' treat it as a move. The collection is then sorted and ListChanged is raised, so a
            ' bound grid shows the new stage in order.
            MyBase.SortOrder = GetSortOrder()

            'Sort the collection
            If Container IsNot Nothing Then
                Container.Sort("SortOrder", ComponentModel.ListSortDirection.Ascending)
                CType(Container, BusinessObjectCollection).RaiseListChanged()
            End If

        End Sub

#End Region

#Region " Plan Built Methods "

        '*****************************************************************************************************
        'Purpose:           Method to handle validation for the moves plan type stage
        'Parameters:        N/A
        'Returns:           N/A
        '*****************************************************************************************************
        Public Overrides Sub Validate()

            'Base method
            MyBase.Validate()

            'Clear Issue Rule
            If ValidationIssues.Count > 0 Then
                Dim ShortCounter As Short
                For ShortCounter = CShort(ValidationIssues.Count - 1) To 0 Step -1

                    'Remove Rule
                    If TypeOf ValidationIssues(ShortCounter) Is CannotDeletePlanTypeStageIssue Then
                        ValidationIssues.Remove(ValidationIssues(ShortCounter).Key)
                    End If
                Next
            End If

            'Valid percentage?
            InvalidPercentageIssue.Assert(Not (PipelinePercent >= 0 AndAlso PipelinePercent <= 100), Me)

            'Is this record a duplicate record
            DuplicateStageIssue.Assert(IsDuplicate(), Me)
        End Sub

#End Region

#Region "Sorted Data Grid"

        '*****************************************************************************************************
        'Purpose:           Property to handle when the SortNumber is get/set and raises an exception
        'Parameters:        Sort Order value
        'Returns:           N/A
        '*****************************************************************************************************
        Public Overrides Property SortOrder() As Integer
            Get
                Return MyBase.SortOrder
            End Get
            Set(ByVal Value As Integer)
                ' With PreventRecursion False, a value typed into the grid becomes a move that
                ' shifts the other stages. A value equal to the current position does nothing. The
                ' move and renumber loops set PreventRecursion True, so their writes are stored
                ' directly and do not start another move.
                If Not PreventRecursion Then
                    If MyBase.SortOrder > Value Then
                        MoveSortOrderUp(Value)
                    ElseIf MyBase.SortOrder < Value Then
                        MoveSortOrderDown(Value)
                    End If
                Else
                    MyBase.SortOrder = Value
                    'Use the RaiseListChanged() method with the BindingSource enabled as useful way to refresh all business objects in the collection
                    If Container IsNot Nothing Then
                        CType(Container, BusinessObjectCollection).RaiseListChanged()
                    End If

                End If
            End Set
        End Property

        '*****************************************************************************************************
        'Purpose:           Method to handle when MoveSortOrderDown is clicked
        'Parameters:        none
        'Returns:           none
        '*****************************************************************************************************
        Public Overrides Sub MoveSortOrderDown()
            ' Passes the current position, which the overload turns into one step down. For
            ' example, position 2 becomes 3, and the last position stays where it is.
            MoveSortOrderDown(SortOrder)
        End Sub

        '*****************************************************************************************************
        'Purpose:           Method to handle when MoveSortOrderUp is clicked
        'Parameters:        none
        'Returns:           none
        '*****************************************************************************************************
        Public Overrides Sub MoveSortOrderUp()
            ' Passes the current position, which the overload turns into one step up. For example,
            ' position 3 becomes 2, and position 1 stays where it is.
            MoveSortOrderUp(SortOrder)
        End Sub

#End Region

#Region " Plan Built Methods "

        '*****************************************************************************************************
        'Purpose:           Property to determine if business object can be deleted
        'Parameters:        none
        'Returns:           Boolean value indicating if deletable
        '*****************************************************************************************************
        Public Overrides ReadOnly Property CanDelete() As Boolean
            Get

                'Base CanDelete Property
                Dim BooleanCanDelete As Boolean = MyBase.CanDelete

                'Does Fundraising Move Plan Type Stage exist as a saved record type at the moves plan level
                'If record has not been physically deleted
                If IsNewObjectFlag = False Then
                    ' Only saved stages are checked. A prospect moves plan with the same
                    ' organization, unit, plan type and stage code blocks deletion.
                    If DoesPlanStageExistInProspectMovesPlans() Then
                        CannotDeletePlanTypeStageIssue.Assert(True, Me)
                        BooleanCanDelete = False
                    End If
                End If

                'Reset Sort Order after deletion
                If BooleanCanDelete Then
                    ResetSortOrder()
                End If

                Return BooleanCanDelete

            End Get
        End Property

        '*****************************************************************************************************
        'Purpose:           Method to determine if the stage is a duplicate within the collection
        'Parameters:        N/A
        'Returns:           Boolean value indicating if duplicate
        '*****************************************************************************************************
        Private Function IsDuplicate() As Boolean

            'Declare Defaults
            Dim bIsDuplicate As Boolean = False

            ' Unchanged saved stages are not rechecked and return False. FindAll searches the
            ' whole collection, this stage included, so more than one result means another stage
            ' has the same keys.
            If IsNewObjectFlag OrElse
                ObjectState = BusinessObjectState.Changed Then

                'Define find criteria
                Dim FindCriteria As Collections.Specialized.ListDictionary = New Collections.Specialized.ListDictionary
                FindCriteria.Add("OrganizationId", OrganizationId)
                FindCriteria.Add("OrganizationUnitId", OrganizationUnitId)
                FindCriteria.Add("MovesPlanType", MovesPlanType)
                FindCriteria.Add("MovesStageCodeString", MovesStageCodeString)

                'Perform lookup
                Dim Results() As IBusinessObject
                Results = Container.FindAll(FindCriteria)

                'Any results
                If Results.Length > 1 Then
                    bIsDuplicate = True
                End If

            End If

            Return bIsDuplicate

        End Function

        '*****************************************************************************************************
        'Purpose:           Method to determine if a moves plan record is already created using PlanType and PlanStage and valid for deletion
        'Parameters:        N/A
        'Returns:           N/A
        '*****************************************************************************************************
        Private Function DoesPlanStageExistInProspectMovesPlans() As Boolean

            'Declare Defaults
            Dim MovesPlanFound As Boolean = False

            'Get the Fundraising Prospect Moves Plans Collection
            Dim Prospectmovesplans As IFundRaisingProspectMovesPlans = DirectCast(GetCollection(NamespaceEnum.FundRaisingInfo, "FundRaisingProspectMovesPlans"), IFundRaisingProspectMovesPlans)

            'Filter collection by Organization/OrganizationUnit + MovesPlanType
            With Prospectmovesplans
                .Filter.Add("OrganizationID", OrganizationId)
                .Filter.Add("OrganizationUnitID", OrganizationUnitId)
                .Filter.Add("MovesPlanType", MovesPlanType)
                .Filter.Add("MovesPlanStageCode", MovesStageCodeString)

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
        'Purpose:           Method to set the SortOrder for new FundRaisingMovesPlanTypeStage
        'Parameters:        None
        'Returns:           Integer value indicating the sort order
        '*****************************************************************************************************
        Private Function GetSortOrder() As Integer

            'Declare Defaults
            Dim IntSortOrder As Integer = 1

            'Is there any records
            If Me.Container IsNot Nothing AndAlso CType((Me.Container), IFundRaisingMovesPlanTypeStages).Count > 0 Then
                Container.Sort("SortOrder", ComponentModel.ListSortDirection.Ascending)
                ' An empty collection gives 1; otherwise the collection count is returned. For
                ' example, a collection holding three stages gives 3.
                IntSortOrder = CType((Me.Container), IFundRaisingMovesPlanTypeStages).Count
            End If

            Return IntSortOrder

        End Function

        '*****************************************************************************************************
        'Purpose:           Method to validate the SortNumber in the GridView
        'Parameters:        Sort Number value
        'Returns:           Boolean value indicating if valid
        '*****************************************************************************************************
        Private Function ValidateSortNumber(ByVal SortNumber As Integer) As Boolean
            Dim Stages As IFundRaisingMovesPlanTypeStages = CType(Container, IFundRaisingMovesPlanTypeStages)
            ' Valid positions run from 1 to Count inclusive. With 4 stages, both 0 and 5 are
            ' rejected and the move is ignored.
            If SortNumber > Stages.Count OrElse SortNumber < 1 Then
                Return False
            End If
            Return True
        End Function


        '*****************************************************************************************************
        'Purpose:           Method to handle the reset upon a deleted record
        'Parameters:        N/A
        'Returns:           N/A
        '*****************************************************************************************************
        Private Sub ResetSortOrder()
            Dim intCount As Integer
            Dim Stages As IFundRaisingMovesPlanTypeStages = CType(Container, IFundRaisingMovesPlanTypeStages)
            If Stages.Count > 0 Then
                Dim Sort As Integer = Nothing
                ' Other stages are numbered by their position in the collection, starting from 1
                ' and skipping this stage. For example, with four stages and this one second, the
                ' rest become 1, 2 and 3. PreventRecursion is set so the setter stores each number
                ' instead of moving the stage.
                For intCount = 0 To Stages.Count - 1
                    If Not UniqueKey = Stages(intCount).UniqueKey Then
                        Sort += 1
                        Stages(intCount).PreventRecursion = True
                        Stages(intCount).SortOrder = Sort
                        Stages(intCount).PreventRecursion = False
                    End If
                Next
            End If
        End Sub


        '*****************************************************************************************************
        'Purpose:           Method to handle the MoveSortOrderUp
        'Parameters:        ChangeSortNumber
        'Returns:           N/A
        '*****************************************************************************************************

        Private Overloads Sub MoveSortOrderUp(ByVal ChangeSortNumber As Integer)

            Dim OriginalSortOrder As Integer = SortOrder

            ' A call with the current position means one step up. At position 1 the target stays
            ' 1, so nothing shifts.
            If ChangeSortNumber = SortOrder AndAlso SortOrder <> 1 Then
                ChangeSortNumber = SortOrder - 1
            End If

            'Validate SortNumber entered In Grid
            If Not ValidateSortNumber(ChangeSortNumber) Then
                Exit Sub
            End If

            'Reorder all stages in the collection
            Dim iStageCount As Integer
            Dim Stages As IFundRaisingMovesPlanTypeStages = CType(Container, IFundRaisingMovesPlanTypeStages)
            ' Stages from the target position up to, but not including, the old position each move
            ' down one place. For example, moving position 4 to 2 turns positions 2 and 3 into 3
            ' and 4, and this stage becomes 2.
            For iStageCount = 0 To Stages.Count - 1

                'Get the Stage object
                Dim Stage As IFundRaisingMovesPlanTypeStage = Stages(iStageCount)

                'Prevent Recursion when modifying the SortNumber
                Stage.PreventRecursion = True

                'If the stage not the current stage being moved And sortorder is great or equal to the new location and less than the current location
                If Not Me.UniqueKey = Stage.UniqueKey AndAlso Stage.SortOrder < OriginalSortOrder AndAlso Stage.SortOrder >= ChangeSortNumber Then
                    Stage.SortOrder += 1
                End If

                'Reset Prevent Recursion
                Stage.PreventRecursion = False

                'Clean up
                Stage = Nothing

            Next

            'Set Sort Order Value for the current Plan-Stage
            If Stages.Count = 1 Then
                ' A lone stage always gets 1. The final value is written through MyBase so it does
                ' not start another move.
                MyBase.SortOrder = 1
            Else
                MyBase.SortOrder = ChangeSortNumber
            End If

            'Sort the collection by the SortOrder
            Container.Sort("SortOrder", ComponentModel.ListSortDirection.Ascending)

        End Sub

        '*****************************************************************************************************
        'Purpose:           Method to handle the MoveSortOrderDown
        'Parameters:        ChangeSortNumber
        'Returns:           N/A
        '*****************************************************************************************************
        Private Overloads Sub MoveSortOrderDown(ByVal ChangeSortNumber As Integer)

            Dim OriginalSortOrder As Integer = SortOrder
            Dim intIndex As Integer

            'Change the ChangeSortNumber if it doesn't equal the current grid row number
            Dim Stages As IFundRaisingMovesPlanTypeStages = CType(Container, IFundRaisingMovesPlanTypeStages)

            'Validate SortNumber entered in grid
            If ChangeSortNumber = SortOrder And SortOrder <> Stages.Count Then
                ' A call with the current position means one step down. At the last position the
                ' target stays the same, and nothing shifts.
                ChangeSortNumber = SortOrder + 1
            End If

            'Validate SortNumber entered In Grid
            If Not ValidateSortNumber(ChangeSortNumber) Then
                Exit Sub
            End If

            'Loop through all records from oldindex +1 to the newindex
            For intIndex = 0 To Stages.Count - 1

                'Get the Stage object
                Dim Stage As IFundRaisingMovesPlanTypeStage = Stages(intIndex)

                'Prevent Recursion when modifying the stage SortNumber
                Stage.PreventRecursion = True

                'Move all the others up
                'If the stage not the current stage being moved And sortorder is great or equal to the new location and less than the current location
                If Not Me.UniqueKey = Stage.UniqueKey AndAlso Stage.SortOrder > OriginalSortOrder AndAlso Stage.SortOrder <= ChangeSortNumber Then
                    ' Stages after the old position, up to and including the target, each move up
                    ' one place. For example, moving position 2 to 4 turns positions 3 and 4 into
                    ' 2 and 3, and this stage becomes 4.
                    Stage.SortOrder -= 1
                End If


                'Reset Prevent Recursion
                Stage.PreventRecursion = False


                'Clean up
                Stage = Nothing

            Next

            'Set Sort Order Value
            If Stages.Count = 1 Then
                MyBase.SortOrder = 1
            Else
                MyBase.SortOrder = ChangeSortNumber
            End If

            'Sort the collection
            Container.Sort("SortOrder", ComponentModel.ListSortDirection.Ascending)

        End Sub

#End Region

#End Region

    End Class


End Namespace
