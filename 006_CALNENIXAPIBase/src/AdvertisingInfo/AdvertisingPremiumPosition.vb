' Adds business rules to an advertising premium position. Turning on the all-products flag clears
' the print and web product flags and locks them. Deletion is refused while the position is in
' use, and validation requires at least one of the three enable flags. The lock state is reapplied
' after the record is filled and after a new row is built, so it follows the stored all-products
' value.
Option Explicit On

Imports CALNENIX.API.Core
Imports System.Runtime.Serialization

Namespace AdvertisingInfo

    <Serializable()>
    Public Class AdvertisingPremiumPosition
        Inherits CALNENIX.API.Generated.AdvertisingInfo.AdvertisingPremiumPosition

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

#Region "Default Implementation"

        Public Overrides Property EnableForAllProductsFlag() As Boolean
            Get
                Return MyBase.EnableForAllProductsFlag
            End Get
            Set(ByVal Value As Boolean)
                MyBase.EnableForAllProductsFlag = Value

                ' Only the true case clears the specific flags. Setting false unlocks them through
                ' SetReadonlyFields but leaves them false until they are set again.
                If Value Then
                    EnableForPrintProductFlag = False
                    EnableForWebProductFlag = False
                End If

                SetReadonlyFields()
            End Set
        End Property

        Public Overrides ReadOnly Property CanDelete() As Boolean
            Get
                ' In use means the position has products attached, or an ORDER_ADV_DETAIL row in
                ' the current organisation and unit references its code; either one blocks
                ' deletion.
                If MyBase.CanDelete = False OrElse IsDetailsExist() = True Then
                    Return False
                End If

                Return True
            End Get
        End Property

        Public Overrides Sub Validate()
            MyBase.Validate()

            'validate User rules
            ValidateUserRules()

        End Sub

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()

            'Set read-only fields(for not Adv collection)
            SetReadonlyFields()

        End Sub

        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()

            'Set read-only fields(for not Adv collection)
            SetReadonlyFields()

        End Sub

#End Region

#Region "Private Methods"

        Private Sub SetReadonlyFields()
            Me.ReadOnly("EnableForPrintProductFlag") = MyBase.EnableForAllProductsFlag
            Me.ReadOnly("EnableForWebProductFlag") = MyBase.EnableForAllProductsFlag
        End Sub

        Private Sub ValidateUserRules()
            Dim blnIsIssue As Boolean
            ' The issue is asserted true only when all three flags are false, for example a
            ' position enabled for neither print, web nor all products; otherwise the assert
            ' receives false.
            If EnableForAllProductsFlag = False AndAlso EnableForPrintProductFlag = False AndAlso EnableForWebProductFlag = False Then
                blnIsIssue = True
            End If
            ValidateUserRulesIssue.Assert(blnIsIssue, Me, "User Rules")
        End Sub

        Private Function IsDetailsExist() As Boolean
            If Products.Count <= 0 AndAlso AdvertisingCommon.IsRecordExist(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, "ORDER_ADV_DETAIL", "AD_PREMIUM_POSITION_CODE", PremiumPositionCode, False) = False Then
                Return False
            End If

            Return True

        End Function ' IsDetailsExist

#End Region

    End Class
End Namespace
