' Defines an error-level issue marking a business object's bin location as invalid, keyed by the
' object's Guid and this class's full name. Assert adds a new instance when the expression is true
' and removes the keyed issue when it is false. InventoryProductDetail raises this issue by
' passing an instance to ValidationIssues.Assert instead of calling this helper.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated.InventoriedProductInfo
Namespace InventoriedProductInfo
    <Serializable()> Public Class InvalidBinLocationIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, _
                "", _
                CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, _
                Nothing, _
                False, _
                "Bin Location is invalid.")

        End Sub

#Region "Shared Key"

        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            ' This key uses the full type name, as its sibling issues do.
            Return String.Format("{0}:{1}:", _
                BusinessObject.Guid, _
                GetType(InvalidBinLocationIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                ' No lookup by key precedes the add here. The bin-assignment notices do look up
                ' first. What happens on a repeated true call is therefore left to
                ' ValidationIssues.Add.
                BusinessObject.ValidationIssues.Add(New InvalidBinLocationIssue(BusinessObject))

            Else
                ' Removal uses the Guid-and-type key from GetKey, so it targets this issue class
                ' on this object only.
                BusinessObject.ValidationIssues.Remove(InvalidBinLocationIssue.GetKey(BusinessObject))

            End If

        End Sub

#End Region

    End Class

End Namespace
