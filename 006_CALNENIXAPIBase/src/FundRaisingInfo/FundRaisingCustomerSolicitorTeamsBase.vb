' After the solicitor team collection saves, blanks the reassigned solicitor master customer field
' on every item. The field is therefore empty on all items once the save completes, whether or not
' it succeeded.
Imports CALNENIX.API.Core.Attributes
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Generated.FundRaisingInfo
Imports CALNENIX.API.FundRaisingInfo
Imports SF = SFBulkAPIConnector
Imports PD = Milerel.DataServices.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.DataCache

Namespace FundRaisingInfo

#Region "FundRaisingCustomerSolicitorTeams"

    <Serializable()> Partial Public Class FundRaisingCustomerSolicitorTeams
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingCustomerSolicitorTeams


#Region "Constructors"

        ''' <summary>
        ''' Deserialization constructor needed for the Serializable attribute.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Iterates the Items enumerator directly and disposes it afterwards; SaveSuccessful is not
        ''' consulted, so the reset also follows a failed save.
        ''' </summary>
        Private Sub FundRaisingCustomerSolicitorTeams_AfterSave(SaveSuccessful As Boolean) Handles MyBase.AfterSave

            Dim Rel As IFundRaisingCustomerSolicitorTeam
            Dim Enum1 As IEnumerator(Of IBusinessObject) = Me.Items.GetEnumerator
            While Enum1.MoveNext
                Rel = CType(Enum1.Current, IFundRaisingCustomerSolicitorTeam)
                ' Assigned after the save has run, so the blank value is not part of the data just
                ' written.
                Rel.ReassignedSolicitorMasterCustomer = String.Empty
            End While
            Enum1.Dispose()
            Enum1 = Nothing

        End Sub

#End Region

    End Class

#End Region

End Namespace
