' Adds or clears a fixed-message error issue on a business object; the message says the forecast
' cannot be reset when actuals are below forecast. Assert takes the caller's evaluated condition,
' adding a new instance to ValidationIssues when true and removing the GetKey entry when false. A
' Nothing object leaves everything unchanged.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo
<Serializable()>
Public Class ForecastGreaterThanActuals
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)

        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Forecast cannot be reset when actual values are less than forecast values.")

    End Sub

    Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(ForecastGreaterThanActuals).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ForecastGreaterThanActuals).FullName)
        End If
    End Function

    ''' <summary>
    ''' The object is checked for Nothing here, before either branch dereferences its
    ''' ValidationIssues.
    ''' </summary>
    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If BusinessObject Is Nothing Then Exit Sub
        If Expression Then

            '  there is an issue - add it
            BusinessObject.ValidationIssues.Add(New ForecastGreaterThanActuals(BusinessObject))

        Else

            '  no issue - remove it
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))

        End If

    End Sub

End Class
End Namespace
