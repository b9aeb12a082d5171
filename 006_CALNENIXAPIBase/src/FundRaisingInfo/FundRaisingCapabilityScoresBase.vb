' Keeps capability score periods contiguous by deriving each score's end date from the start date
' of the next later score.
Imports CALNENIX.API.Core.Attributes
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Generated.FundRaisingInfo
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Common

Namespace FundRaisingInfo
#Region "FundRaisingCapabilityScores"

    <Serializable()> Partial Public Class FundRaisingCapabilityScores
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingCapabilityScores

#Region "Instance Declarations"

#End Region

#Region "Constructors"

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

#End Region

#Region "Properties"
#End Region

#Region "Methods"

        ''' <summary>
        ''' Walks the scores newest first by DateFrom and sets each DateTo to one day before the
        ''' start visited just before it; the newest score keeps its own DateTo. For example, starts
        ''' on days 1, 10 and 20 give ends of day 9 and day 19, and day 20's end is untouched.
        ''' </summary>
        Public Overrides Sub UpdateEndDates()

            Dim LastDateFrom As Date
            ' Nothing here is the default Date, which marks that no later score has been seen yet;
            ' a score whose DateFrom is that default is treated the same way.
            LastDateFrom = Nothing

            For Each Obj As IFundRaisingCapabilityScore In Me.GetSortedList("DateFrom", System.ComponentModel.ListSortDirection.Descending)

                With Obj

                    'set dateto for most current background (least likely to have datefrom set properly)
                    If LastDateFrom <> Nothing Then
                        ' Compares in formatted form and writes only on a difference, so unchanged
                        ' scores are not reassigned.
                        If .DateTo <> InvariantDateFormat(LastDateFrom.AddDays(-1)) Then
                            .DateTo = InvariantDateFormat(LastDateFrom.AddDays(-1))
                        End If
                    End If

                    LastDateFrom = .DateFrom
                End With
            Next

        End Sub

#End Region

    End Class
#End Region

End Namespace
