Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.ThirdPartyInterfaces

Namespace FundRaisingInfo
    <Serializable()> _
    Public Class FundRaisingMovesPlanTemplates
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingMovesPlanTemplates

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
        ''' Only forwards to the base, so removing a template behaves exactly as in the generated
        ''' collection.
        ''' </summary>
        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
        End Sub

        ''' <summary>
        ''' Also only forwards to the base. Any extra work on removal belongs here or in RemoveItem.
        ''' </summary>
        Protected Overrides Sub OnRemove(index%, value As Object)

            MyBase.OnRemove(index, value)

        End Sub
    End Class
End Namespace
