' Checks a state code against the country's setup and adds or removes an "Invalid state code"
' error on the business object. Assert fills the ApplicationCountries collection for the country
' and fills ApplicationStates only when that country's first row asks for state validation. It
' then stores the result through the Guid-and-type key from GetKey.
Imports CALNENIX.API.Core

Namespace LockBoxInfo

<Serializable()>
Partial Public Class InvalidStateCode
    Inherits CALNENIX.API.Core.Validation.IssueBase
    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, String.Empty, Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid state code for this country.")
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidStateCode).FullName)
    End Function

    Public Shared Sub Assert(ByVal CountryCode As String, ByVal StateCode As String, ByVal BusinessObject As IBusinessObject)
        Dim bIsValidState As Boolean = True
        Dim objApplCountryList As CALNENIX.API.ApplicationInfo.IApplicationCountries = BusinessObject.GetCollection(Enumerations.NamespaceEnum.ApplicationInfo, "ApplicationCountries")

        ' An empty state code skips both lookups and passes, so a blank state is never flagged
        ' here.
        If StateCode.Length > 0 Then
            With objApplCountryList
                .Fill(CountryCode)
                ' An unknown country makes any non-empty state invalid, even before the state list
                ' is looked at.
                If .Count = 0 Then
                    bIsValidState = False
                ElseIf objApplCountryList.Item(0).ValidateStateFlag Then
                    Dim objApplStateList As CALNENIX.API.ApplicationInfo.IApplicationStates = BusinessObject.GetCollection(Enumerations.NamespaceEnum.ApplicationInfo, "ApplicationStates")
                    With objApplStateList
                        .Fill(CountryCode, StateCode)
                        ' Valid only when a state row matches this country and state pair; for
                        ' example, no match gives Count 0 and the issue is added.
                        bIsValidState = If(.Count > 0, True, False)
                    End With
                End If
            End With
        End If
        If bIsValidState Then
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Add(New InvalidStateCode(BusinessObject))
        End If
    End Sub
End Class
End Namespace
