' Defines an error-level validation issue reporting that a TRS table does not exist; it is raised
' or cleared on a business object through the shared Assert.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace ReportingInfo

#Region " Imports and class definition"


#End Region

    <Serializable()> _
    Public Class InvalidTRSTable
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, Optional ByVal strMsg As String = "")
            MyBase.new(BusinessObject, _
                        "", _
                        IssueSeverityEnum.Error, _
                        Nothing, _
                        False, _
                        strMsg)
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", _
                                BusinessObject.Guid, _
                                GetType(InvalidTRSTable).FullName)
        End Function

        ''' <summary>
        ''' True adds a new issue with a fixed message. False removes the one stored under GetKey,
        ''' which joins the object's Guid with this type's name, so issues of other types on the
        ''' object are left alone.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)

            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidTRSTable(BusinessObject, "TRS Table does not exists."))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

End Namespace
