Namespace OrderInfo
    <Serializable()> Partial Public Class RecalculateOrderLinesIssue
        Inherits Core.Validation.YesNoIssue

        ''' <summary>
        ''' Asks whether the other lines keep their charges when a change would refetch the
        ''' order-level discount; Yes keeps them.
        ''' </summary>
        Public Sub New(ByVal oBusinessObject As Core.IBusinessObject)
            MyBase.New(oBusinessObject, String.Empty)
            Caption = "Recalculate Order Lines"
            Message = "This change affects the order-level discount of the order lines. Do you want to keep their current charges?"
        End Sub

        ''' <summary>
        ''' Key is the object's Guid, then this type's full name, then a trailing colon.
        ''' </summary>
        Public Shared Function GetKey(ByVal oBusinessObject As Core.IBusinessObject) As String

            Return String.Format("{0}:{1}:", oBusinessObject.Guid, GetType(RecalculateOrderLinesIssue).FullName)

        End Function

        ''' <summary>
        ''' True adds a new issue and False removes it by the same key. oBusinessObject must not be
        ''' Nothing.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal oBusinessObject As Core.IBusinessObject)

            If Expression Then
                ' Need to change these issues prior to validation phase
                oBusinessObject.ValidationIssues.Add(New RecalculateOrderLinesIssue(oBusinessObject))
            Else
                oBusinessObject.ValidationIssues.Remove(GetKey(oBusinessObject))
            End If

        End Sub

    End Class
End Namespace
