Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo
    <Serializable()> _
    Public Class FundRaisingMovesPlanTypes
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingMovesPlanTypes

        ''' <summary>
        ''' Handles the case where the view objects need to be deserialized
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        ' Specifies the objects that should be loaded for organization unit obtained by user.[Do not remove this Sub]
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Runs after every save, whether or not it succeeded. It clears the cached "MovesPlanType"
        ''' entries so plan type lists reload with the saved values.
        ''' </summary>
        Private Sub FundRaisingMovesPlanTypes_AfterSave(ByVal SaveSuccessful As Boolean) Handles MyBase.AfterSave
            [Global].App.CodeCache.Clear("MovesPlanType")
        End Sub
    End Class
End Namespace
