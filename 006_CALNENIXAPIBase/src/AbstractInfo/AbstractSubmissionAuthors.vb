' Collection of abstract submission authors that passes each constructor straight to the generated
' base class and adds no rules of its own.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated
Imports System.Runtime.Serialization

Namespace AbstractInfo

    <Serializable()> _
    Public Class AbstractSubmissionAuthors
        Inherits CALNENIX.API.Generated.AbstractInfo.AbstractSubmissionAuthors

#Region " Constructors "
        Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Sub New()
            MyBase.new()
        End Sub

        Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.new(OrgId, OrgUnitId)
        End Sub

        Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.new(Name, ParentObject)
        End Sub

#End Region
        ''' <summary>
        ''' Returns the base validation result unchanged.
        ''' </summary>
        Protected Overrides Function Validate() As Boolean
            Return MyBase.Validate()

        End Function
    End Class
End Namespace
