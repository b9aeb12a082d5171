Imports CALNENIX.API.BaseObjects
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo

Namespace AdvertisingInfo

    <Serializable()> _
    Public Class AdvertisingProducts
        Inherits Generated.AdvertisingInfo.AdvertisingProducts
        ''' <summary>
        ''' Initializes a new instance of <see cref="AdvertisingProducts">AdvertisingProducts</see>
        ''' </summary>
        ''' <param name="info">The SerializationInfo</param>
        ''' <param name="context">The StreamingContext</param>
        ''' <remarks>This deserialization constructor is required for .NET binary serialization support</remarks>
        Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        '''  Initializes a new instance of <see cref="AdvertisingProducts">AdvertisingProducts</see>
        ''' </summary>
        ''' <remarks>This constructor creates a new independent (root level) collection</remarks>
        Public Sub New()
            ' Initialize the object
            MyBase.New()
        End Sub

        ''' <summary>
        '''  Initializes a new instance of <see cref="AdvertisingProducts">AdvertisingProducts</see>
        ''' </summary>
        ''' <param name="OrgId">the identity of the parent organization (for an association object) or empty string (for a root collection object)</param>
        ''' <param name="OrgUnitId">the identity of the parent organization unit (for an association object) or empty string (for a root collection object)</param>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' Initialize the object
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        '''  Initializes a new instance of <see cref="AdvertisingProducts">AdvertisingProducts</see>
        ''' </summary>
        ''' <param name="Name">the Member Name of the object in the parent object</param>
        ''' <param name="ParentObject">the Parent Object</param>
        ''' <remarks>This constructor creates a new dependent (aggregate) collection</remarks>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            ' Initialize the object
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Before save, checks each product for an inactive-media issue. An unanswered issue
        ''' cancels the save at once, and products later in the list are not checked. Any answer
        ''' removes the issue, and an answer of "No" also cancels the save.
        ''' </summary>
        Private Sub AdvertisingProducts_BeforeSave(ByRef Cancel As Boolean) Handles MyBase.BeforeSave
            Dim oIssue As Core.Validation.IIssue
            Dim strKey As String

            For intproduct As Integer = 0 To Count - 1
                strKey = AdvMediaIsNotActiveIssue.GetKey(Me.Item(intproduct))

                ' Products that carry no such issue are passed over.
                oIssue = Me.ValidationIssues.Item(strKey)
                If oIssue IsNot Nothing Then

                    With oIssue
                        'If the user has not responded, cancel the event
                        'We force the user to respond
                        If oIssue.Responded = False Then
                            ' Leaving here keeps the issue in place, so the user can still answer
                            ' it before the next save.
                            Cancel = True
                            Exit Sub
                        End If
                        'Has the user responded?
                        'If the user responded with "No", cancel the event
                        If .Response.StandardResponseValue = Core.Validation.StandardResponseEnum.No Then
                            ' Cancel is set, but the loop goes on, so answered issues on later
                            ' products are cleared as well.
                            Cancel = True
                            'Remove issue from validation list so it is shown only once
                            Me.ValidationIssues.Remove(oIssue)
                        End If

                        'Remove the issue from the business object's validation issues
                        Me.ValidationIssues.Remove(strKey)
                    End With

                End If
            Next
        End Sub

    End Class

End Namespace
