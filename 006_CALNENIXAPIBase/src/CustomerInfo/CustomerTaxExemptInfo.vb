' Extends the generated customer tax exemption record so that the state becomes required for a USA
' country code, and the exemption date range is checked on validation.
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.ValidationIssues
Imports CALNENIX.API.Core.Validation

Namespace CustomerInfo
    <Serializable()>
    Public Class CustomerTaxExemptInfo
        Inherits Generated.CustomerInfo.CustomerTaxExemptInfo

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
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

        Public Overrides Property CountryCode As ICode
            Get
                Return MyBase.CountryCode
            End Get
            Set(ByVal value As ICode)
                MyBase.CountryCode = value
                ' The requirement is recomputed on every assignment, so switching from USA to
                ' another country removes it again; value must not be Nothing since its Code is
                ' read.
                Me.Required("State") = Common.Utilities.StringsEqual(value.Code, "USA", True)
            End Set
        End Property

        Public Overrides Sub Validate()
            MyBase.Validate()
            ' The condition is true only when both dates are set and the begin date falls after
            ' the end date, e.g. a begin date one day later than the end date. A missing begin or
            ' end date skips the range check.
            TaxExemptDatesIssue.Assert(Not (Me.BeginDate = DateTime.MinValue OrElse
                                       Me.EndDate = DateTime.MinValue OrElse
                                       Me.BeginDate <= Me.EndDate), Me)
        End Sub
    End Class
End Namespace
