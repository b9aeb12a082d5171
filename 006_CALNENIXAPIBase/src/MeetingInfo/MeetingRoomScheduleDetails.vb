' Extends the generated meeting room schedule detail collection with a date-filtered load and a
' removal hook. Under a schedule master, Fill loads only the details that start on the master's
' start day. RemoveItem drops unsaved items directly. For saved items, it may ask the owning
' meeting product to update its primary facility after the item is removed.
Imports CALNENIX.API.Core
Imports CALNENIX.DataAccess
Imports CALNENIX.Enumerations
Imports CALNENIX.Interfaces
Imports CALNENIX.Common
Namespace MeetingInfo
    <Serializable()>
    Public Class MeetingRoomScheduleDetails
        Inherits CALNENIX.API.Generated.MeetingInfo.MeetingRoomScheduleDetails

#Region "Constructors"
        ''' <summary>
        ''' Deserialization constructor 
        ''' </summary>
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
        ''' <summary>
        ''' This sub fills collection with session schedule based on start date
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub Fill()
            If Not ParentObject Is Nothing AndAlso TypeOf (ParentObject) Is CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster Then
                Dim dtmStartDate As Date = CType(ParentObject, CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster).StartDate.Date
                ' Style 112 turns start_date into yyyymmdd text and back, which drops the time, so
                ' a detail starting at any time on that day matches.
                Filter.Add(New FilterItem("cast(convert(varchar,start_date,112) as datetime)=" & Functions.QuoteString(Functions.InvariantDateFormat(dtmStartDate))))
                MyBase.Fill(False, True, False)
            Else
                MyBase.Fill()
            End If
        End Sub
        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            ' New items are removed without looking up the meeting product.
            If Me(index).IsNewObjectFlag Then
                MyBase.RemoveItem(index)
            Else
                Dim oMtgProduct As CALNENIX.API.MeetingInfo.IMeetingProduct = Nothing

                ' The meeting product is looked for three parent levels up; if any level is
                ' missing or is of another type, no facility update follows.
                If Not ParentObject Is Nothing AndAlso Not ParentObject.ParentObject Is Nothing AndAlso Not ParentObject.ParentObject.ParentObject Is Nothing AndAlso TypeOf (ParentObject.ParentObject.ParentObject) Is CALNENIX.API.MeetingInfo.IMeetingProduct Then
                    oMtgProduct = CType(ParentObject.ParentObject.ParentObject, CALNENIX.API.MeetingInfo.IMeetingProduct)
                End If

                MyBase.RemoveItem(index)

                If Not oMtgProduct Is Nothing Then
                    If oMtgProduct.EnforceMasterBlockFlag Then
                        If oMtgProduct.ProductId <> oMtgProduct.ParentProductID Then
                            ' Runs after the base removal, so this collection no longer holds the
                            ' item. It runs only for a product with master-block enforcement whose
                            ' id differs from its parent product id.
                            oMtgProduct.UpdatePrimaryFacility()
                        End If
                    End If
                End If

            End If
        End Sub
#End Region
    End Class
End Namespace
