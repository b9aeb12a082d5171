' Defines an error-level validation issue for a duplicate TRS table sequence number; it is raised
' or cleared on a business object through the shared Assert.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace ReportingInfo

#Region " Imports and class definition"


#End Region

    <Serializable()> _
    Public Class InvalidTRSTableSeqNo
        Inherits IssueBase

#Region " Constructors "

        ''' <summary>
        ''' Takes an optional message that defaults to empty; Assert supplies the duplicate-sequence
        ''' text.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject, Optional ByVal strMsg As String = "")
            MyBase.new(BusinessObject, _
                        "", _
                        IssueSeverityEnum.Error, _
                        Nothing, _
                        False, _
                        strMsg)
        End Sub

#End Region

#Region " Shared Functions "

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", _
                                BusinessObject.Guid, _
                                GetType(InvalidTRSTableSeqNo).FullName)
        End Function

        ''' <summary>
        ''' True adds the duplicate-sequence issue. False drops the one stored under GetKey's key,
        ''' which is the object's Guid plus this type's full name.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)

            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidTRSTableSeqNo(BusinessObject, "Duplicate TRS Table Sequence no."))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If

        End Sub

#End Region

    End Class

End Namespace
