Namespace OrderInfo
    <Serializable()> Partial Public Class CreateAutoAdjustmentIssue
        Inherits Core.Validation.YesNoIssue

        ''' <summary>
        ''' Asks whether the automatic adjustments found for the order are to be made.
        ''' </summary>
        Public Sub New(ByVal oBusinessObject As Core.IBusinessObject)
            MyBase.New(oBusinessObject, String.Empty)
            Caption = "Automatic Adjustment"
            Message = "Amounts can be moved to balance this order automatically. Do you want to create the adjustments?"
        End Sub

        ''' <summary>
        ''' Key is the object's Guid, then this type's full name, then a trailing colon.
        ''' </summary>
        Public Shared Function GetKey(ByVal oBusinessObject As Core.IBusinessObject) As String

            Return String.Format("{0}:{1}:", oBusinessObject.Guid, GetType(CreateAutoAdjustmentIssue).FullName)

        End Function

        ''' <summary>
        ''' True adds a new issue and False removes it by the same key. oBusinessObject must not be
        ''' Nothing.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal oBusinessObject As Core.IBusinessObject)

            If Expression Then
                ' Need to change these issues prior to validation phase
                oBusinessObject.ValidationIssues.Add(New CreateAutoAdjustmentIssue(oBusinessObject))
            Else
                oBusinessObject.ValidationIssues.Remove(GetKey(oBusinessObject))
            End If

        End Sub

    End Class
End Namespace
