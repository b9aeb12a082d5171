' Builds a code list of the owning certification's requirements, keyed by requirement id with the
' description as text, that leaves out the requirement whose id equals this record's
' RequirementId.
Imports CALNENIX.API.Core
Imports CALNENIX.API.CertificationInfo


Namespace CertificationInfo
    <Serializable()>
    Public Class CertificationPrerequisite
        Inherits Generated.CertificationInfo.CertificationPrerequisite

        Private oPrerequisiteRequirementList As ICodeList

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)

        End Sub
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Overrides ReadOnly Property PrerequisiteRequirementList() As ICodeList
            Get
                ' The list is built once per instance and cached in oPrerequisiteRequirementList.
                ' Requirements added later, or a change to this record's RequirementId, are not
                ' reflected until a new instance is created.
                If oPrerequisiteRequirementList Is Nothing Then
                    oPrerequisiteRequirementList = New CodeList
                    For Each oRequirement As ICertificationRequirement In Me.CertificationInfo.Requirements
                        If (oRequirement.RequirementId <> Me.RequirementId) Then
                            oPrerequisiteRequirementList.Add(oRequirement.RequirementId, oRequirement.Description)
                        End If
                    Next
                End If
                Return oPrerequisiteRequirementList
            End Get
        End Property
    End Class
End Namespace
