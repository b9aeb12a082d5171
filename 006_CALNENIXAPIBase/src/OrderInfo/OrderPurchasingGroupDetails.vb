Imports CALNENIX.API.Core

Namespace OrderInfo
    ''' <summary>
    ''' Summary of Class CALNENIX.API.Base.OrderInfo.OrderPurchasingGroupDetails.
    ''' </summary>
    <Serializable()> _
    Public Class OrderPurchasingGroupDetails
        Inherits Generated.OrderInfo.OrderPurchasingGroupDetails

        ''' <summary>
        ''' Standard serialization constructor.
        ''' </summary>
        ''' <param name="info">The SerializationInfo object.</param>
        ''' <param name="context">The StreamingContext object.</param>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Required to deserialize this Serializable type. It only forwards to the generated
            ' base, which restores all state.
            MyBase.new(info, context)
        End Sub
        ''' <summary>
        '''Standard constructor used by all business objects.
        ''' </summary>	
        Public Sub New()
            ' This class adds no members or rules of its own. Every constructor passes straight to
            ' the generated base, so its behaviour and validation come entirely from there.
            MyBase.New()
        End Sub
        ''' <summary>
        '''Standard constructor used by all business objects.
        ''' </summary>	
        ''' <param name="OrgId">The id of the organization.</param>
        ''' <param name="OrgUnitId">The id of the organization unit.</param>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub
        ''' <summary>
        ''' Standard constructor used by all business objects.
        ''' </summary>	
        ''' <param name="Name">The Name for this business object.</param>
        ''' <param name="ParentObject">The parent IBusinessObject for this object.</param>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

    End Class
End Namespace
