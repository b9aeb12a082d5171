Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Namespace OrderInfo
    <System.Serializable()>
    Partial Public Class SchedulesAlreadyExistIssue
        Inherits YesNoIssue

        ''' <summary>
        ''' Asks whether schedules of one kind (by weight or by cost) are added while the other kind
        ''' exists. The issue belongs to the collection, so it has no parent object.
        ''' </summary>
        Public Sub New(ByVal BusinessObjectCollection As IBusinessObjectCollection, ByVal ScheduleByWeight As Boolean)
            MyBase.New(Nothing, CStr(ScheduleByWeight))
            Caption = "Shipping Schedules Exist"
            Message = String.Format("Shipping schedules by {0} already exist. Do you want to add schedules by {1}?", If(ScheduleByWeight, "cost", "weight"), If(ScheduleByWeight, "weight", "cost"))
        End Sub

        ''' <summary>
        ''' The key depends only on the type name and the flag, for example ":&lt;full type
        ''' name&gt;:True" when scheduling by weight. The collection is not part of the key.
        ''' </summary>
        Shared Function GetKey(ByVal BusinessObjectCollection As IBusinessObjectCollection, ByVal ScheduleByWeight As Boolean) As String
            Return String.Format(":{0}:{1}", GetType(SchedulesAlreadyExistIssue).FullName, ScheduleByWeight)

        End Function
        ''' <summary>
        ''' BusinessObjectCollection must not be Nothing. True adds the issue, and False removes the
        ''' entry for the same flag.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObjectCollection As IBusinessObjectCollection, ByVal ScheduleByWeight As Boolean)
            If Expression Then
                BusinessObjectCollection.ValidationIssues.Add(New SchedulesAlreadyExistIssue(BusinessObjectCollection, ScheduleByWeight))
            Else
                BusinessObjectCollection.ValidationIssues.Remove(GetKey(BusinessObjectCollection, ScheduleByWeight))
            End If
        End Sub

    End Class

End Namespace
