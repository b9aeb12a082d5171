' Maintains the collection of space reduction fees so that, just before the base validation runs,
' the fees are sorted by begin date and their date ranges are chained together. Each fee ends the
' day before the next one begins, and the last fee has no end date. Sorting reorders the
' collection itself as a side effect.
Imports CALNENIX
Imports CALNENIX.API.Core
Imports CALNENIX.API.ExhibitionInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Namespace ExhibitionInfo
<Serializable()> _
Public Class ExhibitionSpaceReductionFees
    Inherits CALNENIX.API.Generated.ExhibitionInfo.ExhibitionSpaceReductionFees

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, Byval context as System.Runtime.Serialization.StreamingContext)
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
    ''' The dates are adjusted first, so the base validation checks the chained ranges rather than
    ''' the entered ones.
    ''' </summary>
    Protected Overrides Function Validate() As Boolean
        UpdateEffectiveBeginDate()
        Return MyBase.Validate()
    End Function

    ''' <summary>
    ''' For example, begin days 1, 10 and 20 with no end dates become 1 to 9, 10 to 19, and 20 with
    ''' no end. An explicit end on day 12 for the first fee moves the second fee's begin to day 13.
    ''' An empty collection makes no changes.
    ''' </summary>
    Private Sub UpdateEffectiveBeginDate()
        Dim bFoundMatch As Boolean = True
        Me.Sort(New SortPropertyInfo() {New SortPropertyInfo("EffectiveBeginDate", SortDirection.Ascending)})
        For i As Integer = 0 To Me.Count - 1
            Dim oSpaceReduction As IExhibitionSpaceReductionFee = Me(i)
            If Me.Count - 1 = i Then
                ' The last fee's end is cleared through SourceRow as DBNull, which leaves it
                ' open-ended instead of storing a date.
                oSpaceReduction.SourceRow("EFFECTIVE_END_DATE") = DBNull.Value
                Exit For
            End If
            If oSpaceReduction.EffectiveEndDate = DateTime.MinValue Then
                oSpaceReduction.EffectiveEndDate = (Me.Item(i + 1).EffectiveBeginDate.AddDays(-1))
            End If
            Me.Item(i + 1).EffectiveBeginDate = oSpaceReduction.EffectiveEndDate.AddDays(1)
            oSpaceReduction = Nothing
        Next
    End Sub

End Class

End Namespace
