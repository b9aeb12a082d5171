' Extends the generated food order-detail type with default dates taken from its parent order
' line. After the base defaults run, SetDefaults looks at the owning collection's parent. When
' that parent is an order detail, setup and teardown come from its first facility order detail;
' otherwise they come from the server clock.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Common
Imports CALNENIX.API.IssueTypes
Imports CALNENIX.API.Base.ExhibitionInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.Core.ValueTypes

Namespace FacilityInfo
    <Serializable()> _
    Public Class FacilityOrderDetailFood
        Inherits CALNENIX.API.Generated.FacilityInfo.FacilityOrderDetailFood

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, _
                       ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub


        ''' <summary>
        ''' Base defaults run first, so the values set below overwrite them rather than the reverse.
        ''' </summary>
        Public Overrides Sub SetDefaults()
            MyBase.SetDefaults()
            ' Any other parent type leaves the base defaults untouched.
            If TypeOf Container.ParentObject Is CALNENIX.API.OrderInfo.IOrderDetail Then
                Dim Detail As CALNENIX.API.OrderInfo.IOrderDetail

                Try

                    Detail = Container.ParentObject

                    With Me

                        ' Index 0 is read only after the Count check. With no facility details,
                        ' the window is one hour from server time, for example setup 10:00 and
                        ' teardown 11:00.
                        If (Detail.FacilityOrderDetails.Count > 0) Then
                            .SetupDate = Detail.FacilityOrderDetails.Item(0).StartDate
                            .TearDownDate = Detail.FacilityOrderDetails.Item(0).EndDate
                        Else
                            .SetupDate = [Global].App.ServerDateTime
                            .TearDownDate = [Global].App.ServerDateTime.AddHours(1)
                        End If

                        .ServiceForNumber = 0S

                    End With

                Catch ex As Exception
                    Throw ex
                Finally
                    Detail = Nothing
                End Try

            End If

        End Sub

    End Class
End Namespace
