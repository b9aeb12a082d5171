' Declares the appeals collection over its generated base and forwards each constructor unchanged;
' the behaviour added on save lives in the other part of this partial class.
Imports CALNENIX.API.Core.Attributes
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Generated.FundRaisingInfo
Imports SF = SFBulkAPIConnector
Imports PD = Milerel.DataServices.Common
Imports CALNENIX.API.Core

Namespace FundRaisingInfo

#Region "FundRaisingAppeals"

    <Serializable()> Partial Public Class FundRaisingAppeals
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingAppeals

#Region "Instance Declarations"

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Deserialization constructor needed for the Serializable attribute to round-trip the
        ''' collection.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and unit identifiers straight to the base constructor.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

#End Region

    End Class

#End Region

End Namespace
