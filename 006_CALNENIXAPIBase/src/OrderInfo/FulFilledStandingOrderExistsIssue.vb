' Defines an alert that asks the user whether already fulfilled standing-order components for a
' product should be added to the order. It offers Yes and No responses tied to the order line
' number, and Yes is the default. It also keeps the product name in a property.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo
    <Serializable()> _
    Public Class FulFilledStandingOrderExistsIssue
        Inherits IssueBase
        Private _ProductName As String
        ''' <summary>
        ''' This field holds the Yes response and then the No response while the constructor builds
        ''' the response list.
        ''' </summary>
        Private oResponse As IssueResponse

        Public Sub New(ByVal BusinessObject As IBusinessObject, _
                       ByVal ProductName As String, _
                       ByVal OrderLineNumber As Integer)

            MyBase.New(BusinessObject)

            Severity = IssueSeverityEnum.InformationalAlert
            ResponseRequired = True
            Caption = "FulFilled components exists issue"
            ' This is the ProductName parameter, not the property. Setting the property later does
            ' not change this message.
            Message = "Already fulfilled standing order component(s) exists for " & ProductName + ". " + "Do you wish to add these product(s)? "
            ' The order line number is stored both as the issue's Reference and in each response,
            ' so the answer can be matched to its line.
            Reference = OrderLineNumber

            oResponse = New IssueResponse(StandardResponseEnum.Yes, OrderLineNumber, "Yes - Add the fulfilled standing order product component(s) to this order.")
            Responses.Add(oResponse)
            ' Yes is registered as the default before No is created, because the same variable is
            ' then reassigned to the No response.
            Responses.DefaultResponse = oResponse
            oResponse = New IssueResponse(StandardResponseEnum.No, OrderLineNumber, "No - I do not want already fullfilled  standing order product component(s) added to this order.")
            Responses.Add(oResponse)
            ' The property's backing field is filled last. The property only returns it or
            ' replaces it.
            _ProductName = ProductName
        End Sub

        Public Property ProductName() As String
            Get
                Return _ProductName
            End Get
            Set(ByVal value As String)
                _ProductName = value
            End Set
        End Property


        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(FulFilledStandingOrderExistsIssue).FullName)
        End Function
    End Class
End Namespace
