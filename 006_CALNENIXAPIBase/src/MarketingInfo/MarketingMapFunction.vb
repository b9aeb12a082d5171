' Adds validation and a side effect to a marketing map function and its detail rows. Validate
' flags RANGE functions whose non-deleted details overlap, and VALUE functions with a non-deleted
' detail that has no source data. Setting the subsystem also stores its code in a global
' placeholder under the key "MarketingMapFunctionSubsystem", where other code can read it.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Enumerations

Namespace MarketingInfo

    <Serializable()> _
    Public Class MarketingMapFunction
        Inherits Generated.MarketingInfo.MarketingMapFunction

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' New
        ''' </summary>
        ''' <remarks></remarks>

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Compares every pair of non-deleted details, so each pair is checked twice. Bounds are
        ''' inclusive: 1–10 and 10–20 overlap because 10 ≤ 10 and 20 ≥ 1. The result is False when
        ''' nothing overlaps or the type is not exactly "RANGE".
        ''' </summary>
        Private Function DoesValueRangeOverlap() As Boolean

            Dim oDetailA As CALNENIX.API.Generated.MarketingInfo.MarketingMapFunctionDetail
            Dim oDetailB As CALNENIX.API.Generated.MarketingInfo.MarketingMapFunctionDetail

            For Each oDetailA In Me.Details
                'Ignore the deleted records
                If oDetailA.SourceRow.RowState = System.Data.DataRowState.Deleted Then
                    Continue For
                End If
                For Each oDetailB In Me.Details
                    If oDetailA Is oDetailB Then
                        Continue For
                    End If
                    If oDetailB.SourceRow.RowState = System.Data.DataRowState.Deleted Then
                        Continue For
                    End If

                    ' The type test is inside the loops, so for other types every pair is visited
                    ' but never flagged.
                    If MapFunctionTypeCodeString = "RANGE" Then
                        If oDetailB.SourceLowValue <= oDetailA.SourceHighValue AndAlso _
                           oDetailB.SourceHighValue >= oDetailA.SourceLowValue Then
                            Return True
                        End If
                    End If
                Next
            Next
        End Function
        Private Function ValidateSourceDataValue() As Boolean
            ' The type is upper-cased before comparison, so "value" also matches. Any non-deleted
            ' detail with empty SourceData makes the result True.
            If CALNENIX.Common.Utilities.StringsEqual(Me.MapFunctionTypeCodeString.ToUpper(), "VALUE") Then
                Dim objMapFunDetail As CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetail
                For Each objMapFunDetail In Me.Details
                    'Ignore the deleted records
                    If CType(objMapFunDetail, CALNENIX.API.Generated.MarketingInfo.MarketingMapFunctionDetail).SourceRow.RowState = System.Data.DataRowState.Deleted Then
                        Continue For
                    End If
                    If objMapFunDetail.SourceData.Length = 0 Then
                        ValidateSourceDataValue = True
                    End If
                Next
            End If
        End Function

        Public Overrides Sub Validate()
            MyBase.Validate()

            Me.ValidationIssues.Assert(DoesValueRangeOverlap(), New ValueRangeOverlapsIssue())
            Me.ValidationIssues.Assert(ValidateSourceDataValue(), New ValueNotDefined())
        End Sub

        Public Overrides Property Subsystem() As ICode
            Get
                Return MyBase.Subsystem
            End Get
            Set(ByVal value As ICode)
                MyBase.Subsystem = value
                ' The placeholder is overwritten on every assignment, including with an empty
                ' string when the subsystem is cleared.
                CALNENIX.[Global].GlobalPlaceholder.Store("MarketingMapFunctionSubsystem", SubsystemString)
            End Set
        End Property
    End Class


End Namespace
