' Defines an error-level validation issue that blocks deleting a printer while setups still use
' it; it is raised or cleared on a business object through the shared Assert.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace ReportingInfo

#Region " Imports and class definition"


#End Region

    <Serializable()> _
    Public Class DeleteOfPrinterNotAllowedIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.new(BusinessObject, _
                        "", _
                        IssueSeverityEnum.Error, _
                        Nothing, _
                        False, _
                        "Setups found with the printer. Can not delete.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", _
                                BusinessObject.Guid, _
                                GetType(DeleteOfPrinterNotAllowedIssue).FullName)
        End Function

        ''' <summary>
        ''' True adds a new issue with the fixed message. False removes whatever issue is stored
        ''' under GetKey's Guid-plus-type-name string, so both calls must be given an object with
        ''' the same Guid.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)

            If Expression Then
                BusinessObject.ValidationIssues.Add(New DeleteOfPrinterNotAllowedIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

End Namespace
