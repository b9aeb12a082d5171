' Defines a yes/no validation issue asking whether a setup should replace the named current
' default. ReportingUserSetup raises it through Assert from its DefaultFlag setter, reads the
' response back by GetKey and then removes it.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace ReportingInfo

    ''' <summary>
    ''' Ask for confirmation, If user change default flag value.
    ''' </summary>
    <Serializable()> _
    Partial Public Class ConfirmDefaultFlagChangeIssue
        Inherits YesNoIssue
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal SetUpCode As String)
            MyBase.New(BusinessObject, String.Empty)
            ' The message is built here rather than passed to the base, e.g. SetUpCode "WEEKLY"
            ' gives "WEEKLY is the default setup. Do you want to make this setup the default
            ' instead?".
            Me.Message = String.Format("{0} is the default setup. Do you want to make this setup the default instead?", SetUpCode)
        End Sub

#Region " Shared Methods "

        ''' <summary>
        ''' Shadows the base key function so the key carries this type's name, not the base type's.
        ''' </summary>
        Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", _
                                BusinessObject.Guid, _
                                GetType(ConfirmDefaultFlagChangeIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal strSetUpCode As String)

            If Expression Then
                BusinessObject.ValidationIssues.Add(New ConfirmDefaultFlagChangeIssue(BusinessObject, strSetUpCode))

            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If

        End Sub

#End Region

    End Class

End Namespace
