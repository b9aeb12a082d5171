' Builds a code list of vendor roles fetched from an external web service through IMSLoginManager,
' keyed by role id. FillList reads the login name, stored password and service address from the
' STARTUP application parameters under the SSO interface and SSO code. It calls the service only
' when all three settings are present. The resulting list, filled or empty, is stored in the
' shared code cache under this instance's HashKey, so later fills with the same key skip the
' service call.
Imports CALNENIX.Common
Namespace API.Core
<Serializable(), _
ComponentModel.ListBindable(true), _
ComponentModel.Bindable(true)> _
Public Class IMSRoles
    Inherits Code

#Region " Public Methods "
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub
#End Region

#Region " Overrides "


    Protected Overrides Sub FillList()
        ' Try to pull from cache first
        If Not [Global].App.CodeCache.Contains(Me.HashKey) Then
            Dim oCodeList As New CodeList

            Dim oAppParams As API.ApplicationInfo.IApplicationInterfaceParameters = CType([Global].GetCollection("STARTUP", "STARTUP", GetType(API.ApplicationInfo.IApplicationInterfaceParameters)), API.ApplicationInfo.IApplicationInterfaceParameters)

            Dim IMSInterfaceName As String = "SSO"
            Dim IMSCodeName As String = "SSO"
            Dim SSOUsername As String = oAppParams.GetParamDetailValue(IMSInterfaceName, IMSCodeName, "SSO USERNAME")
            Dim SSOPasswordEncrypt As String = oAppParams.GetParamDetailValue(IMSInterfaceName, IMSCodeName, "SSO PASSWORD")
            Dim IMSWebServiceURL As String = oAppParams.GetParamDetailValue(IMSInterfaceName, IMSCodeName, "IMS WEB SERVICE URL")

            ' A missing setting leaves oCodeList empty, but that empty list is still cached below,
            ' so the service is not retried for this HashKey while the entry stays cached.
            If Not String.IsNullOrEmpty(SSOUsername) AndAlso Not String.IsNullOrEmpty(SSOPasswordEncrypt) AndAlso Not String.IsNullOrEmpty(IMSWebServiceURL) Then

                ' The password parameter is stored encrypted and is decrypted here, right before
                ' the login manager is built.
                Dim oIMSLoginManager As New IMSLoginManager(SSOUsername, Encryption.Decrypt(SSOPasswordEncrypt), IMSWebServiceURL)
                Dim oVendorRolesGetResult As CALNENIX.IMSWebService.IMSVendorRolesGetResult = oIMSLoginManager.GetVendorRoles()
                If oVendorRolesGetResult IsNot Nothing AndAlso oVendorRolesGetResult.VendorRoles IsNot Nothing Then
                    For Each vendorRole As CALNENIX.IMSWebService.VendorRole In oVendorRolesGetResult.VendorRoles
                        ' A role with no description is listed with its id as display text, so
                        ' every entry has something to show.
                        If String.IsNullOrEmpty(vendorRole.RoleDescription) Then
                            oCodeList.Add(vendorRole.RoleId, vendorRole.RoleId)
                        Else
                            oCodeList.Add(vendorRole.RoleId, vendorRole.RoleDescription)
                        End If
                    Next
                End If

            End If
            ' Put it in the cache
            [Global].App.CodeCache.Store(Me.HashKey, oCodeList)

        End If
    End Sub
#End Region

End Class
End Namespace
