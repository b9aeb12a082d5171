' Committee business object that requires a linked event and controls deletion. CanDelete refuses
' saved national committees and any committee the base refuses, then asks for confirmation through
' a DeleteCommittee issue. Depending on the chosen response, it records the committee Id in the
' parent event detail's NullifyCommitteeIdInTask list. It then removes the issue so that each
' deletion is confirmed again.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Validation
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo

<Serializable()> _
Public Class FundRaisingEventCommittee
    Inherits Generated.FundRaisingInfo.FundRaisingEventCommittee

#Region " Constructors "

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As Core.ISchema)
        MyBase.New(Schema)
    End Sub

#End Region

    Public Overrides Sub Validate()
        MyBase.Validate()

        ' Raises the issue while no event detail is linked (Id 0) and clears it once one is.
        EventNameCanNotbeBlank.Assert((Me.FundRaisingEventDetailId = 0), Me)
    End Sub

    Public Overrides Sub OnFillComplete()
        MyBase.OnFillComplete()
    End Sub

    Public Overrides ReadOnly Property CanDelete As Boolean
        Get
            Dim _CanDelete As Boolean = True
            Dim _MSG As String = "Are you sure you want to delete the record?" & Environment.NewLine & _
            "Note : Deleting member will not delete the constituent record from Personify."
            Dim eventMater As IFundRaisingEventDetail = Nothing

            ' This simplifies to: new objects can always be deleted, and saved ones only when
            ' NationalFlag is False and the base CanDelete allows it.
            _CanDelete = Not (Not Me.IsNewObjectFlag AndAlso _
           (Me.IsNewObjectFlag OrElse _
             Me.NationalFlag OrElse _
             Not MyBase.CanDelete))

            AutoGenerateCommiteeCannotBeDeleted.Assert(Not _CanDelete, Me)

            'If when the committee is created by the system to show the national 
            'committee for chapter then the user can not delete the committee 
            'from the UI.
            AutoGenerateCommiteeCannotBeDeleted.Assert(False, Me)

            If (_CanDelete) Then
                ' The message warns that the constituent record stays. Deletion proceeds only if
                ' the issue exists and a response has been selected.
                DeleteCommittee.Assert(True, Me, _MSG)
                Dim _Issue As IIssue = Me.ValidationIssues.Item(DeleteCommittee.GetKey(Me))
                _CanDelete = _Issue IsNot Nothing AndAlso _
                _Issue.Responses.SelectedResponse IsNot Nothing
                'Here Check for the “Personify is not available” selection, if yes, 
                'then add the “Committee Id” in the “NullifyCommitteeIdInTask” collection of the Event Detail BO .
                If _CanDelete AndAlso _
                     _Issue.Responses.SelectedResponse.Value <> _Issue.Responses.Item(StandardResponseEnum.Response3).Value AndAlso _
                     Me.ParentObject IsNot Nothing AndAlso TypeOf (Me.ParentObject) Is IFundRaisingEventDetail Then

                    ' Any selected response other than Response3 queues this committee Id on the
                    ' parent event detail, and the IndexOf check keeps it from being added twice.
                    eventMater = DirectCast(Me.ParentObject, IFundRaisingEventDetail)
                    If (eventMater.NullifyCommitteeIdInTask.IndexOf(Me.FundRaisingEventCommitteeId) < 0) Then
                        eventMater.NullifyCommitteeIdInTask.Add(Me.FundRaisingEventCommitteeId)
                    End If
                End If

                ' Removing the issue means the confirmation is asked again the next time CanDelete
                ' is read.
                If _Issue IsNot Nothing Then
                    Me.ValidationIssues.Remove(_Issue)
                End If
            End If
            Return _CanDelete

        End Get
    End Property

End Class

End Namespace
