' Adds schedule copying to the generated advertising schedule collection. CopyAdvertisingSchedule
' adds a new schedule through AddNew and gives it an optional new id and description, falling back
' to the source's description. It marks the schedule active, copies its type from the source, and
' adds one detail year for each source detail year.
Imports CALNENIX.API.Core
Imports CALNENIX.API.AdvertisingInfo

Namespace AdvertisingInfo

    <Serializable()> _
    Public Class AdvertisingSchedules
        Inherits Generated.AdvertisingInfo.AdvertisingSchedules

        ''' <summary>
        ''' Initialize instance of <see cref="AdvertisingSchedules">AdvertisingSchedules</see>
        ''' </summary>
        Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Initialize instance of <see cref="AdvertisingSchedules">AdvertisingSchedules</see>
        ''' </summary>
        Public Sub New()
            ' Initialize the object
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Initialize instance of <see cref="AdvertisingSchedules">AdvertisingSchedules</see>
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' Initialize the object
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Initialize instance of <see cref="AdvertisingSchedules">AdvertisingSchedules</see>
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            ' Initialize the object
            MyBase.New(Name, ParentObject)
        End Sub

#Region "Override Functions"

        ''' <summary>
        ''' This method is used to copy a <see cref="IAdvertisingSchedule">IAdvertisingSchedule</see>
        ''' to create a new one
        ''' </summary>
        Public Overrides Function CopyAdvertisingSchedule(ByVal oSourceADVSchedule As IAdvertisingSchedule, ByVal NewScheduleID As String, ByVal Description As String) As IAdvertisingSchedule
            Dim oNewADVSchedule As IAdvertisingSchedule = Nothing
            Dim oDetailYear As IAdvertisingScheduleDetailYear = Nothing

            ' When oSourceADVSchedule is Nothing, nothing is added and the method returns Nothing.
            If oSourceADVSchedule IsNot Nothing Then
                oNewADVSchedule = Me.AddNew

                With oNewADVSchedule
                    ' NewScheduleID and Description must not be Nothing, because their Length is
                    ' read. An empty NewScheduleID keeps the id that AddNew assigned.
                    If NewScheduleID.Length > 0 Then
                        oNewADVSchedule.AdvertisingScheduleId = NewScheduleID
                    End If
                    ' An empty Description falls back to the source's description. For example, ""
                    ' copies the source text, while "Spring" replaces it.
                    If Description.Length > 0 Then
                        .Description = Description
                    Else
                        .Description = oSourceADVSchedule.Description
                    End If
                    .ScheduleTypeCode = oSourceADVSchedule.ScheduleTypeCode
                    ' The copy is active even if the source schedule was inactive.
                    .ActiveFlag = True
                    ' Each source detail year produces one new detail year, carrying its rate card
                    ' year, rate code, rate structure, currency, price and taxable amount.
                    For Each oYear As IAdvertisingScheduleDetailYear In oSourceADVSchedule.DetailYears
                        oDetailYear = oNewADVSchedule.DetailYears.AddNew

                        With oDetailYear
                            .RateCardYearCode = oYear.RateCardYearCode
                            .RateCode = oYear.RateCode
                            .RateStructure = oYear.RateStructure
                            .CurrencyCode = oYear.CurrencyCode
                            .Price = oYear.Price
                            .TaxableAmount = oYear.TaxableAmount
                        End With

                    Next

                End With
            End If

            Return oNewADVSchedule
        End Function

#End Region

    End Class

End Namespace
