' Decides whether an advertising schedule may be deleted by checking for order detail rows and
' product pricing rows that reference it, and reports the reason through a validation issue. On
' every read, CanDelete runs both lookups, asserts the issue, then combines the results with the
' base class decision.
Option Explicit On

Imports CALNENIX.API.Core
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace AdvertisingInfo

    <Serializable()> _
    Public Class AdvertisingSchedule
        Inherits CALNENIX.API.Generated.AdvertisingInfo.AdvertisingSchedule

#Region "Construct"

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

#Region "Business Properties And Methods"

        Public Overrides ReadOnly Property CanDelete() As Boolean
            Get
                Dim blnIsOrderExists As Boolean = False
                Dim blnIsProductPricingExists As Boolean = False

                ' Both lookups run even when the first already found a dependency, because each
                ' result feeds the issue assertions below.
                blnIsOrderExists = Me.IsOrderExists
                blnIsProductPricingExists = Me.IsProductPricingExists

                ' The issues are asserted before the result is decided. Both share one key, so when
                ' both dependencies exist the pricing message replaces the order message, and the
                ' pricing check does not clear a raised order issue. This happens even when the base
                ' class already refuses deletion.
                CannotDeleteAdvertisingScheduleIssue.Assert(blnIsOrderExists, Me, "Can not delete advertising schedule, order details for advertising schedule exist.")
                If blnIsProductPricingExists OrElse Not blnIsOrderExists Then
                    CannotDeleteAdvertisingScheduleIssue.Assert(blnIsProductPricingExists, Me, "Can not delete advertising schedule, product pricing for advertising schedule exist.")
                End If

                ' Deletion is allowed only when the base class allows it and neither dependency
                ' exists.
                If MyBase.CanDelete = False OrElse (blnIsOrderExists = True OrElse blnIsProductPricingExists <> False) Then
                    Return False
                End If

                Return True
            End Get
        End Property

#End Region

#Region "Private Methods"

        ''' <summary>
        ''' Looks up ORDER_DETAIL rows for this schedule within its organisation and organisation
        ''' unit; no extra criteria are passed.
        ''' </summary>
        Private Function IsOrderExists() As Boolean
            Dim blnIsOrderExists As Boolean = False
            Dim hshKey As New Hashtable
            Dim hshOrderCriteria As Hashtable = Nothing

            hshKey.Add("ORG_ID", Me.OrganizationId)
            hshKey.Add("ORG_UNIT_ID", Me.OrganizationUnitId)
            hshKey.Add("ADV_SCHEDULE_ID", Me.AdvertisingScheduleId)

            blnIsOrderExists = AdvertisingCommon.IsRecordExist("ORDER_DETAIL", hshKey, hshOrderCriteria)
            Return blnIsOrderExists

        End Function ' IsOrderExists

        ''' <summary>
        ''' Looks up PRODUCT_PRICING rows keyed by schedule id alone, with no organisation or
        ''' organisation unit keys, unlike the order lookup.
        ''' </summary>
        Private Function IsProductPricingExists() As Boolean
            Dim blnIsProductPricingExists As Boolean = False
            Dim hshKey As New Hashtable
            Dim hshPricingCriteria As Hashtable = Nothing

            hshKey.Add("ADV_SCHEDULE_ID", Me.AdvertisingScheduleId)
            blnIsProductPricingExists = AdvertisingCommon.IsRecordExist("PRODUCT_PRICING", hshKey, hshPricingCriteria)

            Return blnIsProductPricingExists

        End Function ' IsProductPricingExists

#End Region

    End Class
End Namespace
