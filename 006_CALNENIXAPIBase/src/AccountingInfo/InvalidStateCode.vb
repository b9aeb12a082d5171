' Checks that a state code is valid for a country and raises or clears this issue on the object.
' Assert fills ApplicationCountries for the country and, only when that country's
' ValidateStateFlag is set, fills ApplicationStates for the country and state, accepting the code
' only if a row comes back.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AccountingInfo
''' <summary>
''' Invalid State Code
''' </summary>
''' <remarks></remarks>
<Serializable()> _
Partial Public Class InvalidStateCode : Inherits IssueBase
    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, String.Empty, Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid state code for this country.")
    End Sub
    Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidStateCode).FullName)
    End Function
    Shared Sub Assert(ByVal CountryCode As String, ByVal StateCode As String, ByVal BusinessObject As IBusinessObject)
        Dim blnValid As Boolean = True
        Dim appCountries As API.ApplicationInfo.IApplicationCountries = BusinessObject.GetCollection(Enumerations.NamespaceEnum.ApplicationInfo, "ApplicationCountries")
        ' An empty state code is accepted without any lookup.
        If (StateCode.Length > 0) Then
            With CType(appCountries, API.ApplicationInfo.IApplicationCountries)
                .Fill(CountryCode)
                ' An unknown country makes a non-empty state code invalid; only the first country
                ' row's flag is read.
                If .Count = 0 Then
                    blnValid = False
                Else
                    If .Item(0).ValidateStateFlag Then
                        Dim appStates As API.ApplicationInfo.IApplicationStates = BusinessObject.GetCollection(Enumerations.NamespaceEnum.ApplicationInfo, "ApplicationStates")
                        With appStates
                            .Fill(CountryCode, StateCode)
                            ' For example, a flagged country with a state code absent from its
                            ' list returns zero rows, so the issue is added.
                            blnValid = .Count > 0
                        End With
                    End If
                End If
            End With
        End If
        If blnValid Then
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Add(New InvalidStateCode(BusinessObject))
        End If
    End Sub
End Class
End Namespace
