' Defines an error-level issue stating that a mapping detail's field length must be greater than
' 0. Shared helpers key the issue by object and toggle it. Callers run their own length check and
' pass its outcome to Assert. Assert adds a new instance on true and removes the keyed instance on
' false.
Namespace InventoriedProductInfo
    <Serializable()> Public Class InvalidFieldLengthIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, _
                "", _
                CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, _
                Nothing, _
                False, _
                "Field Length in Mapping Detail must be greater than 0")

        End Sub
#Region "Shared Key"

        ''' <summary>
        ''' Key uses the full type name, like the sibling issues.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            ' For an object whose Guid formats as G, the key is G, a colon, this class's
            ' namespace-qualified name and a closing colon.
            Return String.Format("{0}:{1}:", _
                BusinessObject.Guid, _
                GetType(InvalidFieldLengthIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)

            If Expression Then
                ' The add is not preceded by a lookup, unlike the bin-assignment notices that
                ' check Item first.
                BusinessObject.ValidationIssues.Add(New InvalidFieldLengthIssue(BusinessObject))

            Else
                ' Clearing uses the same Guid-and-type key, so a single false call removes the
                ' issue for this object.
                BusinessObject.ValidationIssues.Remove(InvalidFieldLengthIssue.GetKey(BusinessObject))

            End If

        End Sub

#End Region

    End Class

End Namespace
