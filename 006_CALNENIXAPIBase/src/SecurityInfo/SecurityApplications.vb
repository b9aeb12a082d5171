' Makes marking a security application as a batch application configure it for batch use. Setting
' BatchApplicationFlag to True overwrites three related flags and makes sure a reporting
' application child exists. It then sets that child's kill and concurrency options. The
' collection's Validate runs the base validation, then walks every application and gives newly
' added batch applications PREVIEW and SUBMIT operations. The user class only forwards its
' constructors to the generated base.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.SecurityInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Generated

Namespace SecurityInfo


#Region "Implementation"

    ''' <summary>
    ''' Collection of security applications whose validation also creates the standard batch
    ''' operations.
    ''' </summary>
    <Serializable()> _
    Public Class SecurityApplications
        Inherits CALNENIX.API.Generated.SecurityInfo.SecurityApplications

#Region "Generated Code"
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

        ''' <summary>
        ''' Returns IsValid as read after the loop; the Boolean from the base validation is not
        ''' used.
        ''' </summary>
        Protected Overrides Function Validate() As Boolean
            'Base Validation
            MyBase.Validate()

            'Add 'PREVIEW' and 'SUBMIT' operations for the application which 'BatchApplicationFlag' is set to 'Yes'
            Dim AppOperation As ISecurityApplicationOperation
            ' Checks each application in the collection; non-batch applications are left
            ' untouched.
            For Each Item As ISecurityApplication In Me
                With Item
                    If .BatchApplicationFlag Then
                        ' Only records in the Added state without a PREVIEW operation are handled,
                        ' so a second validation adds none. Existing batch applications get no new
                        ' operations here.
                        If .ObjectState = BusinessObjectState.Added AndAlso .ApplicationOperations.FindObject("Operation", "PREVIEW") Is Nothing Then
                            ' Each AddNew appends to this item's operation collection and returns
                            ' the new operation, which is filled in at once.
                            AppOperation = .ApplicationOperations.AddNew
                            With AppOperation
                                .TabLevel1 = 0
                                .TabLevel2 = 0
                                .TabLevel3 = 0
                                .Operation = "PREVIEW"
                                ' All three tab levels are 0. Example: an application named ordrpt
                                ' gets the descriptions Preview ORDRPT and Submit ORDRPT.
                                .OperationDescription = "Preview " & Item.Application.ToUpper
                            End With
                            AppOperation = .ApplicationOperations.AddNew
                            With AppOperation
                                .TabLevel1 = 0
                                .TabLevel2 = 0
                                .TabLevel3 = 0
                                .Operation = "SUBMIT"
                                .OperationDescription = "Submit " & Item.Application.ToUpper
                            End With

                        End If
                    End If
                End With

            Next Item

            Return Me.IsValid
        End Function
    End Class

    <Serializable()> _
      Public Class SecurityApplication
        Inherits CALNENIX.API.Generated.SecurityInfo.SecurityApplication

#Region "Generated Code"
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub
#End Region

        ''' <summary>
        ''' Setting False only stores the value. Setting True overwrites AllowCustomizationFlag,
        ''' AllowDynamicFormsFlag and WebApplicationFlag, so any other values for those must be set
        ''' after this flag.
        ''' </summary>
        Public Overrides Property BatchApplicationFlag() As Boolean
            Get
                Return MyBase.BatchApplicationFlag
            End Get
            Set(ByVal value As Boolean)
                'Set the 'BatchApplicationFlag' property value
                MyBase.BatchApplicationFlag = value

                If value Then
                    'Set the Application properties value
                    Me.AllowCustomizationFlag = True
                    Me.AllowDynamicFormsFlag = False
                    Me.WebApplicationFlag = False

                    'Call the AddTRSAppl function
                    Me.AddTRSAppl()

                    'Set value for batch application specific properties
                    If Not Me.ReportingApplication Is Nothing Then
                        ' Skipped when ReportingApplication is still Nothing after AddTRSAppl, so
                        ' the kill and concurrency options are set only on a reporting application
                        ' visible here.
                        With Me.ReportingApplication
                            .AllowKillFlag = True
                            .AllowConcurrentRunsFlag = False
                        End With
                    End If

                End If
            End Set
        End Property

        ''' <summary>
        ''' Returns True only when it added a reporting application, which needs both the overridden
        ''' and the base ReportingApplication to be Nothing; the setter ignores the result.
        ''' </summary>
        Private Function AddTRSAppl() As Boolean
            Dim retBoolean As Boolean = False

            'Check reportingApplication is having 'TRS' tab
            If Me.ReportingApplication Is Nothing Then
                'Add a new 'TRS' tab
                If MyBase.ReportingApplication Is Nothing Then
                    ' Finds the child collection by the name ReportingApplication and casts it; a
                    ' child of another type under that name raises InvalidCastException.
                    DirectCast(Me.Children.Item("ReportingApplication"), CALNENIX.API.ReportingInfo.IReportingApplications).AddNew()
                    retBoolean = True
                End If
            End If

            Return retBoolean
        End Function

    End Class

    ''' <summary>
    ''' Adds nothing to the generated user class beyond forwarding constructors.
    ''' </summary>
    <Serializable()> _
      Public Class SecurityUser
        Inherits CALNENIX.API.Generated.SecurityInfo.SecurityUser

#Region "Generated Code"
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub
#End Region

    End Class

#End Region

End Namespace
