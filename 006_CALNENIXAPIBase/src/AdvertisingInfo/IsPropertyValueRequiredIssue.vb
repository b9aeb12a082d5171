' Error-level issue for a missing required property value. It can be built without a property,
' giving a generic message, or with a tag that is placed in the base's property slot and in the
' message. Two GetKey forms match these: one with an empty last segment and one ending in the
' property name. Assert uses only the property form.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AdvertisingInfo
    <Serializable()> _
    Public Class IsPropertyValueRequiredIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, , , "Property value required.")
        End Sub

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal MessageTag As String)
            ' For example, tag "Rate" produces "Property Rate value is required."
            MyBase.New(BusinessObject, MessageTag, IssueSeverityEnum.Error, , , "Property " & (MessageTag & " value is required."))
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' This key ends with an empty segment, so it never equals a key built with a non-empty
            ' property name.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(IsPropertyValueRequiredIssue).FullName)
        End Function

        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String) As String
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(IsPropertyValueRequiredIssue).FullName, PropertyName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New IsPropertyValueRequiredIssue(BusinessObject, PropertyName))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, PropertyName))
            End If
        End Sub
    End Class
End Namespace
