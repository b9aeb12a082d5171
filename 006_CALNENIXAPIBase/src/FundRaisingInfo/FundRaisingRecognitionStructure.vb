' Extends the generated recognition-structure business object with two behaviours, and its
' constructors only forward to the base class. After a fill, and whenever LifetimeFlag is set,
' QualifyingMonths becomes read-only exactly when the flag is true. CanDelete refuses to delete
' saved structures that are still referenced. Otherwise it raises a confirmation issue, and the
' response the user selects decides the result.
#Region "Imports"
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.FundRaisingInfo
#End Region

Namespace FundRaisingInfo


<Serializable()> Public Class FundRaisingRecognitionStructure
    Inherits Generated.FundRaisingInfo.FundRaisingRecognitionStructure


#Region "Construction"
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

        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            ' Reapplies the lock from the loaded flag, so a fetched lifetime structure opens with
            ' QualifyingMonths locked.
            [ReadOnly]("QualifyingMonths") = LifetimeFlag
        End Sub

        Public Overrides Property LifetimeFlag() As Boolean
            Get
                Return MyBase.LifetimeFlag()
            End Get
            Set(ByVal value As Boolean)
                MyBase.LifetimeFlag = value
                ' A lifetime structure has no qualifying period, so the months are cleared before
                ' locking; setting False keeps the old value and just unlocks it.
                If value Then QualifyingMonths = Nothing
                [ReadOnly]("QualifyingMonths") = value
            End Set
        End Property

        Public Overrides ReadOnly Property CanDelete As Boolean
            Get
                Dim Result = MyBase.CanDelete
                If Not Me.IsNewObjectFlag Then
                    ' Linked campaigns or funds, customer recognitions under any level, or a
                    ' matching rate structure default record each block deletion.
                    If (Campaigns.Count > 0 OrElse Funds.Count > 0) OrElse _
                    (IsCustomerRecognitionExists() OrElse IsRateStructureDefaulExists()) Then Result = False

                    If Result Then
                        Dim DeleteMessage As String
                        Dim DeleteResponse As IIssue

                        ' The warning mentions Fnd_Recognition_Level rows only when there are
                        ' levels to remove.
                        DeleteMessage = If(Levels.Count = 0, "Click 'Yes' to permanently delete the record.  You will not be able to undo this.", String.Format("Records exist for the recognition structure in Fnd_Recognition_Level.{0} These will be deleted, and you cannot undo this.{0} Do you want to delete the recognition structure?", System.Environment.NewLine))
                        DeleteRecognitionIssue.Assert(True, Me, DeleteMessage)
                        DeleteResponse = Me.ValidationIssues(DeleteRecognitionIssue.GetKey(Me))

                        ' Until a response is selected, Result keeps the value computed above.
                        If DeleteResponse IsNot Nothing AndAlso DeleteResponse.Responses.SelectedResponse IsNot Nothing Then
                            If DeleteResponse.Responses.SelectedResponse.Value = DeleteResponse.Responses(StandardResponseEnum.No).Value Then
                                Result = False
                            Else
                                ' Any answer other than No removes the child levels before the
                                ' structure itself goes.
                                If Levels.Count > 0 Then Levels.RemoveAll()
                            End If

                            ' Dropping the answered issue makes the next check prompt again.
                            Me.ValidationIssues.Remove(DeleteResponse)
                        End If

                    End If
                End If
                Return Result
            End Get
        End Property

        Public Function IsRateStructureDefaulExists() As Boolean
            Return FundRaisingCommon.IsRecordExist(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, "RATE_STRUCTURE_DEFAULT", "FND_RECOGNITION_STRUCTURE", RecognitionStructure, True)
        End Function
        Private Function IsCustomerRecognitionExists() As Boolean
            ' An empty Levels collection gives False.
            For Each RecognitionLevel As IFundRaisingRecognitionLevel In Levels
                If RecognitionLevel.CustomerRecognitions.Count > 0 Then Return True
            Next
            Return False
        End Function

    End Class

End Namespace
