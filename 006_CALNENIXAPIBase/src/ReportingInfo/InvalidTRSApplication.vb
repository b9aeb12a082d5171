' Defines an error-level validation issue reporting that an application does not exist; it is
' added to or removed from a business object through the shared Assert.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace ReportingInfo

#Region " Imports and class definition"


#End Region

    <Serializable()> _
    Public Class InvalidTRSApplication
        Inherits IssueBase

        ''' <summary>
        ''' The message defaults to empty; Assert passes its own fixed text instead.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject, Optional ByVal strMsg As String = "")
            MyBase.new(BusinessObject, _
                        "", _
                        IssueSeverityEnum.Error, _
                        Nothing, _
                        False, _
                        strMsg)
        End Sub

        ''' <summary>
        ''' The key is the object's Guid plus the full type name with a trailing colon, e.g.
        ''' "{Guid}:CALNENIX.API.Base.ReportingInfo.InvalidTRSApplication:".
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", _
                                BusinessObject.Guid, _
                                GetType(InvalidTRSApplication).FullName)
        End Function

        ''' <summary>
        ''' True adds the issue. False removes by the key GetKey builds, which is tied to this
        ''' object's Guid, so Assert on one object never clears an issue added for another.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)

            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidTRSApplication(BusinessObject, "Application does not exists."))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

End Namespace
