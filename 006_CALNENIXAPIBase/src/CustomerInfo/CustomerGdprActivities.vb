' After a successful save of customer GDPR activities, removes anonymized customers from the SSO
' service when SSO is enabled. The SSO settings are read from interface parameters on every save.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Namespace CustomerInfo
    <Serializable()>
    Public Class CustomerGdprActivities
        Inherits CALNENIX.API.Generated.CustomerInfo.CustomerGdprActivities

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Runs only when the save succeeded. For each activity marked as anonymized, it sends that
        ''' activity's master and sub customer id to DeleteAnonymizedCustomerFromSSO. Nothing runs
        ''' when the SSO enable flag is off.
        ''' </summary>
        Private Sub CustomerGdprActivities_AfterSave(ByVal SaveSuccessful As Boolean) Handles MyBase.AfterSave
            If SaveSuccessful Then
                Dim ssoWebHelper As SSOLoginManager = GetSSOLoginManagerHelpInstance()

                If ssoWebHelper.IsSSOEnable Then
                    For Each obj As CALNENIX.API.CustomerInfo.ICustomerGdprActivity In Me
                        If obj.IsCustomerAnonymized Then
                            Dim ssoResult As SSOWebService.SSODeleteAnonymizedCustomerResult = ssoWebHelper.DeleteAnonymizedCustomerFromSSO(obj.MasterCustomerId, obj.SubCustomerId)
                        End If
                    Next
                End If
            End If
        End Sub


        ''' <summary>
        ''' Builds an SSOLoginManager from the SSO/SSO interface parameter group, decrypting the
        ''' stored password first. The enable flag is True only when the parameter value upper-cases
        ''' to Y; an empty or missing value gives False.
        ''' </summary>
        Private Function GetSSOLoginManagerHelpInstance() As SSOLoginManager

            Dim ssoUser As String = [Global].InterfaceParameters.GetParamDetailValue("SSO", "SSO", "SSO USERNAME")
            Dim ssoPwd As String = CALNENIX.Common.Encryption.Decrypt([Global].InterfaceParameters.GetParamDetailValue("SSO", "SSO", "SSO PASSWORD"))
            Dim ssoUrl As String = [Global].InterfaceParameters.GetParamDetailValue("SSO", "SSO", "SSO WEB SERVICE URL")
            Dim ssoEnable As String = [Global].InterfaceParameters.GetParamDetailValue("SSO", "SSO", "Enable SSO")
            Dim bIsSsoEnable As Boolean = If(String.IsNullOrEmpty(ssoEnable), False, If(ssoEnable.ToUpper = "Y", True, False))

            Return New SSOLoginManager(ssoUser, ssoPwd, ssoUrl, bIsSsoEnable)
        End Function
    End Class
End Namespace
