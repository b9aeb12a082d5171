' Error-severity date-order issue keyed per property, so one business object can hold separate
' issues for different date properties. Assert normalises the property name to upper case without
' spaces, picks a message that matches that name and adds an issue under it. When the expression
' is false, Assert removes the entry keyed by the same normalised name.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core

Namespace MeetingInfo
<Serializable> _
Public Class StartAndEndDatesIssue
    Inherits IssueBase

    ''' <summary>
    ''' Constructor 
    ''' </summary>
    ''' <param name="BusinessObject">The business object</param>
    ''' <param name="PropertyName">The name of the property</param> 
    ''' <remarks></remarks>
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String, ByVal Message As String)
        MyBase.New(BusinessObject, PropertyName, IssueSeverityEnum.Error, Nothing, False, Message)
        Caption = "Invalid Date Issue"
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String) As String
        ' The third part is the property name, for example "<Guid>:<full type name>:STARTDATE".
        Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(StartAndEndDatesIssue).FullName, PropertyName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String)
        Dim msg As String
        If Expression Then
            ' Example: "Start Date" becomes "STARTDATE", so callers may pass spaced or mixed-case
            ' names; the issue is also created with this normalised name.
            PropertyName = PropertyName.ToUpper.Replace(" ", "")
            If CALNENIX.Common.Utilities.StringsEqual(PropertyName, "STARTDATE") Then
                msg = "Start Date must be less than or equal to End Date."
            ElseIf CALNENIX.Common.Utilities.StringsEqual(PropertyName, "REQUIREMENTSTARTDATE") Then
                msg = "Start Date must be less than or equal to Requirement's Start Date."
            ElseIf CALNENIX.Common.Utilities.StringsEqual(PropertyName, "REQUIREMENTENDDATE") Then
                msg = "End Date must be greater than or equal to Requirement's End Date."
            Else
                ' Any other name, such as "ENDDATE", falls through to this end-date message.
                msg = "End Date must be greater than or equal to Start Date."
            End If
            BusinessObject.ValidationIssues.Add(New StartAndEndDatesIssue(BusinessObject, PropertyName, msg))
        Else
            ' The name is normalised the same way here so that removal finds the key used when the
            ' issue was added.
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, PropertyName.ToUpper.Replace(" ", "")))
        End If
    End Sub
End Class
End Namespace
