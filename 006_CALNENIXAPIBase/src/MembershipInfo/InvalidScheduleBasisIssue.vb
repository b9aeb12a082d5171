' Describes an Error-level validation issue for schedule basis ranges, choosing one of six
' messages from the InvalidBasis value given to the constructor. All six reasons share the key
' GetKey builds, and that key carries no trace of the reason, so the enum value only affects the
' text shown. There is no Assert, so callers handle adding and removing the issue themselves.
Imports System.Web.HttpUtility
Imports CALNENIX.API.Core.Validation

Namespace MembershipInfo

    <Serializable()> _
    Public Class InvalidScheduleBasisIssue
        Inherits IssueBase

        ''' <summary>
        ''' Values run from 0 to 5 in declaration order. The BasisTo names map to messages worded as
        ''' Max Basis, and BasisFrom maps to min Basis.
        ''' </summary>
        Public Enum InvalidBasis
            BasisFromAndBasisToCannotBeZero
            BasisToCannotBeZero
            BasisToCannotBeLessThanBasisFrom
            BasisDefinitionOverlapsAnotherDefinition
            BasisPercentageIsInvalid
            CumulativeFlagIsInvalid
        End Enum

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal ErrEnum As InvalidBasis)
            MyBase.New(BusinessObject)

            Me.Severity = IssueSeverityEnum.Error
            Me.ResponseRequired = False
            Me.Caption = "Invalid Schedule Basis Issue"

            ' Any value outside 0 to 5 leaves Message as the base constructor set it.
            Select Case ErrEnum
                Case InvalidScheduleBasisIssue.InvalidBasis.BasisFromAndBasisToCannotBeZero
                    Me.Message = "Values has to be entered for Basis from and Basis To."
                Case InvalidScheduleBasisIssue.InvalidBasis.BasisToCannotBeZero
                    Me.Message = "Max Basis value cannot be zero."
                Case InvalidScheduleBasisIssue.InvalidBasis.BasisToCannotBeLessThanBasisFrom
                    Me.Message = "Max Basis must be greater than or equal to min Basis"
                Case InvalidScheduleBasisIssue.InvalidBasis.BasisDefinitionOverlapsAnotherDefinition
                    Me.Message = "Overlapping basis  values defined."
                ' The message gives both bounds as exclusive, so a percentage of exactly 0 or
                ' exactly 100 falls outside the stated range.
                Case InvalidScheduleBasisIssue.InvalidBasis.BasisPercentageIsInvalid
                    Me.Message = "Percentage for commission based schedule has to be greater than 0 and less than 100."
                Case InvalidScheduleBasisIssue.InvalidBasis.CumulativeFlagIsInvalid
                    Me.Message = "All levels must have the cumulative flag as checked except the last one."
            End Select
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidScheduleBasisIssue).FullName)
        End Function
    End Class
End Namespace
