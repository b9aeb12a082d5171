' Extends the generated customer basis-history record so that its basis is either a date or a
' value, chosen by the basis type code. SetRequiredProperties switches which of BasisDate and
' BasisValue is editable and required. It runs when a row is built, when a fill completes and when
' the type code is set. The BasisDate and BasisValue setters ignore writes that do not match the
' current type, and validation rejects an end date before the start date.
Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Common
Imports CALNENIX.Globalization
Imports CALNENIX.API.Generated.CustomerInfo

Namespace CustomerInfo

    <Serializable()> _
    Partial Public Class CustomerBasisHistory
        Inherits Generated.CustomerInfo.CustomerBasisHistory

#Region "Constructors"

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary> 
        ''' Public constructor that uses a container to create the object 
        ''' </summary> 
        ''' <param name="Container">Containing object collection</param> 
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
            ' Only rows created inside a container take the current organisation id here, and the
            ' other constructors do not set it.
            Me.OrganizationId = Me.BusinessContext.OrgId
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, _
                       ByVal Row As DataRow)

            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub
#End Region
#Region "Property"
        Public Overrides Property BasisTypeCode() As ICode
            Get
                Return MyBase.BasisTypeCode
            End Get
            Set(ByVal value As ICode)
                Dim oldBasisTypeCode As ICode = Me.BasisTypeCode
                MyBase.BasisTypeCode = value
                ' A change between two non-null types clears both stored basis fields directly in
                ' SourceRow, which bypasses the type-gated setters. It then sets BasisValue to 0,
                ' which the setter keeps only when the new type is value. Going from no type to a
                ' type only updates the flags. Clearing the type changes nothing else.
                If Not oldBasisTypeCode Is Nothing AndAlso Not Me.BasisTypeCode Is Nothing Then
                    If Not Me.BasisTypeCode.Code.Equals(oldBasisTypeCode.Code) Then
                        Me.SourceRow("BASIS_DATE") = DBNull.Value
                        Me.SourceRow("BASIS_VALUE") = DBNull.Value
                        SetRequiredProperties()
                        BasisValue = 0
                    End If
                ElseIf Not Me.BasisTypeCode Is Nothing Then
                    SetRequiredProperties()
                End If
            End Set
        End Property

        Public Overrides Property BasisDate() As Date
            Get
                Return MyBase.BasisDate
            End Get
            Set(ByVal value As Date)
                ' A write is dropped silently unless the type string in lower case is date.
                ' BasisValue applies the same rule for value.
                If Me.BasisTypeCodeString.ToLower() = "date" Then
                    MyBase.BasisDate = value
                End If

            End Set
        End Property

        Public Overrides Property BasisValue() As Decimal
            Get
                Return MyBase.BasisValue
            End Get
            Set(ByVal value As Decimal)
                If Me.BasisTypeCodeString.ToLower() = "value" Then
                    MyBase.BasisValue = value
                End If

            End Set
        End Property

#End Region
#Region "Overrides"

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            ' Loaded rows get the same editable and required flags that BuildRow gives new rows.
            SetRequiredProperties()
        End Sub
        Protected Overrides Sub BuildRow()
            'Initialize all of the properties, as required.

            MyBase.BuildRow()
            SetRequiredProperties()
        End Sub

        ''' <summary> 
        ''' User-code to be executed during validation 
        ''' </summary> 
        Public Overrides Sub Validate()
            ' An EndDate of Date.MinValue is treated as having no end and always passes the check.
            MyBase.Validate()
            'End Date should be greater or equal to Start Date

            ValueShouldBeGreaterOrEqualIssue.Assert(Me.EndDate = Date.MinValue OrElse Me.StartDate <= Me.EndDate, Me.ValidationIssues, Me, "End Date", "Start Date")

        End Sub
#End Region
#Region "Private Methods"
        ''' <summary>
        ''' A type other than date or value leaves the existing flags unchanged.
        ''' </summary>
        Private Sub SetRequiredProperties()
            'Check  Required Properties 

            If Utilities.StringsEqual(MyBase.BasisTypeCodeString.ToLower, "date") Then

                Me.ReadOnly("BasisValue") = True
                Me.ReadOnly("BasisDate") = False
                Me.Required("BasisValue") = False
                Me.Required("BasisDate") = True

            ElseIf Utilities.StringsEqual(MyBase.BasisTypeCodeString.ToLower, "value") Then
                Me.ReadOnly("BasisDate") = True
                Me.ReadOnly("BasisValue") = False
                Me.Required("BasisDate") = False
                Me.Required("BasisValue") = True

            End If
        End Sub
#End Region

    End Class

End Namespace
