' Extends the generated meeting-registrations view list with one lookup: given a parent product on
' an order line, it gathers the rows already loaded in this list that belong to that parent as
' subproducts. The constructors only pass through to the generated base. The lookup scans this
' list's own rows and runs no new query, so the list must be filled before it is called.
#If TARGET_DB = "SQL_SERVER" Then
Imports System.Data.SqlClient
#End If

Imports CALNENIX.API.Base.Validation
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.WebInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations

Namespace WebInfo

    <Serializable()> _
    Public Class CalmedorWebCurrMeetingRegistrationsViewList
        Inherits API.Generated.WebInfo.CalmedorWebCurrMeetingRegistrationsViewList

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
        ''' <summary>
        '''    Returns a list of the subproducts of a meeting based on the ship master customer, sub customer, parent product, 
        '''    order number and order line number
        ''' </summary>
        ''' Interface Section:Public
        ''' <remarks></remarks>
        Public Overrides Function GetSubProductsForAMeeting(ShipMasterCustomerId As String, _
                                                             ShipSubCustomerId As Integer, _
                                                             ProductCode As String, _
                                                             ParentProduct As String, _
                                                             OrderNumber As String, _
                                                             OrderLineNumber As Integer) As API.WebInfo.ICalmedorWebCurrMeetingRegistrationsViewList

            Dim thisView As [ICalmedorWebCurrMeetingRegistrationsView]
            ' The result collection is obtained from the base by namespace and type name. When no
            ' row matches, it is returned with nothing added.
            Dim ThisList As [ICalmedorWebCurrMeetingRegistrationsViewList] = _
                DirectCast(MyBase.GetCollection(NamespaceEnum.WebInfo, "CalmedorWebCurrMeetingRegistrationsViewList"), [ICalmedorWebCurrMeetingRegistrationsViewList])

            ' Subproducts are gathered only when the requested product is itself the parent. For
            ' example, ProductCode "A" with ParentProduct "A" scans the list, while "B" with
            ' parent "A" returns the collection untouched.
            If ProductCode = ParentProduct Then
                For Each thisView In Me
                    ' A row qualifies when it has the same ship-to master and sub customer and the
                    ' same order number, points back to the given line through RelatedLineNumber,
                    ' has line type "IP", and is not a parent row itself (its product differs from
                    ' its own parent product).
                    If thisView.ShipMasterCustomerId = ShipMasterCustomerId _
                               And thisView.ShipSubCustomerId = ShipSubCustomerId _
                               And thisView.OrderNumber = OrderNumber _
                               And thisView.RelatedLineNumber = OrderLineNumber _
                               And thisView.LineTypeCode = "IP" _
                               And thisView.ProductCode <> thisView.ParentProduct Then
                        'we already have the master selected. Find all subproducts that are linked to  the master
                        ThisList.Add(thisView)
                    End If
                Next

            End If

            Return ThisList


        End Function

    End Class

End Namespace
