' Adds a default recorded date and a customer key check to the generated customer specialty
' record.
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.ValidationIssues
Imports CALNENIX.API.Core.Validation

Namespace CustomerInfo

    <Serializable()>
    Public Class CustomerSpecialty
        Inherits Generated.CustomerInfo.CustomerSpecialty

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
            ' A specialty created inside a collection is stamped with the server's current date,
            ' with the time part dropped.
            Me.RecordedDate = Global.App.ServerDateTime.Date
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Overrides Sub Validate()
            MyBase.Validate()
            ' After the base checks, CustomerValidator is given the names of the master and sub
            ' customer id properties of this record to check.
            CustomerValidator.Assert(Me, "MasterCustomerId", "SubCustomerId", "", "", True)
        End Sub


    End Class

End Namespace
