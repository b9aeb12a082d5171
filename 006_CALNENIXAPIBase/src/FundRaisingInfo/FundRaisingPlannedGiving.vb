Imports CALNENIX.API.Generated
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.Common
Imports System.Runtime.Serialization
Imports CALNENIX.API.Base.CustomerInfo

Namespace FundRaisingInfo

    ''' <summary>
    ''' Business object for a planned gift. The staff member and the advising professional are each
    ''' held as an id plus a name, and typing a name clears the id. PlanStatusDate follows changes
    ''' to PlanStatusCode. A new gift with an empty activity list gets one default activity when
    ''' validated.
    ''' </summary>
    <Serializable()>
    Public Class FundRaisingPlannedGiving
        Inherits Generated.FundRaisingInfo.FundRaisingPlannedGiving

#Region " Constructors "

        '*****************************************************************************************************
        'Purpose:           Base Constructor
        'Parameters:        Serialization parameters
        'Returns:           N/A
        '*****************************************************************************************************
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        '*****************************************************************************************************
        'Purpose:           Constructor to create a child instance with no loaded data buffer
        'Parameters:        N/A
        'Returns:           N/A
        '*****************************************************************************************************
        Public Sub New()
        End Sub

        '*****************************************************************************************************
        'Purpose:           Constructor to create a child instance with no loaded data buffer
        'Parameters:        Owner Collection Container instance
        'Returns:           N/A
        '*****************************************************************************************************
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
            ' Records created in a container start with the server date, without its time part.
            ' SetDefaults may replace this with a batch date.
            Me.RecordCreationDate = [Global].App.ServerDateTime.Date
        End Sub

        '*****************************************************************************************************
        'Purpose:           Constructor to create a child instance with a loaded data buffer
        'Parameters:        Owner Collection Container instance, DataRow Instance
        'Returns:           N/A
        '*****************************************************************************************************
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        '*****************************************************************************************************
        'Purpose:           Constructor to satisfy overloading
        'Parameters:        Schema Instance
        'Returns:           N/A
        '*****************************************************************************************************
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

#Region " Place Customizations Here...."

#Region " Properties "

        '*****************************************************************************************************
        'Purpose:           Property to handle when the User ID is set and the user name needs to be set
        'Parameters:        Staff User Id value
        'Returns:           N/A
        '*****************************************************************************************************
        Public Overrides Property StaffUserId() As String
            Get
                Return MyBase.StaffUserId
            End Get
            Set(ByVal Value As String)
                MyBase.StaffUserId = Value
                ' StaffAssigned is written through MyBase, because the overridden setter would
                ' clear the user id just stored. When Staff is Nothing, the previous name is left
                ' as it was.
                If Staff IsNot Nothing Then
                    MyBase.StaffAssigned = Staff.UserName
                End If
            End Set
        End Property

        '*****************************************************************************************************
        'Purpose:           Property to handle when the name changes we need to blank out the user id and dependents
        'Parameters:        STaff Assigned Value
        'Returns:           N/A
        '*****************************************************************************************************
        Public Overrides Property StaffAssigned() As String
            Get
                Return MyBase.StaffAssigned
            End Get
            Set(ByVal Value As String)
                ' A typed name clears the user id, so the id and name cannot refer to different
                ' people. Both values are written through MyBase so neither overridden setter
                ' runs.
                MyBase.StaffAssigned = Value
                MyBase.StaffUserId = String.Empty

            End Set
        End Property

        '*****************************************************************************************************
        'Purpose:           Property to handle when the planned giving professional master customer is set
        'Parameters:        Customer Id value
        'Returns:           N/A
        '*****************************************************************************************************
        Public Overrides Property PlannedGivingProfessionalMasterCustomerId() As String
            Get
                Return MyBase.PlannedGivingProfessionalMasterCustomerId
            End Get
            Set(ByVal Value As String)
                MyBase.PlannedGivingProfessionalMasterCustomerId = Value
                ' The name field becomes read-only while a professional master customer id is
                ' present.
                SetReadOnly()
            End Set
        End Property

        '*****************************************************************************************************
        'Purpose:           Property to handle when the planned giving staff member sub-customer is set
        'Parameters:        Customer Id value
        'Returns:           N/A
        '*****************************************************************************************************
        Public Overrides Property PlannedGivingProfessionalSubCustomerId() As Integer
            Get
                Return MyBase.PlannedGivingProfessionalSubCustomerId
            End Get
            Set(ByVal Value As Integer)
                MyBase.PlannedGivingProfessionalSubCustomerId = Value
                ' Refreshes the read-only state of the name after the sub-customer id changes.
                SetReadOnly()
            End Set
        End Property

        '*****************************************************************************************************
        'Purpose:           Property to handle the name of the user defaults from a custom function
        'Parameters:        Planned Giving Professional Name value
        'Returns:           N/A
        '*****************************************************************************************************
        Public Overrides Property PlannedGivingProfessionalName() As String
            Get
                If PlannedGivingProfessionalCustomer IsNot Nothing Then
                    ' A resolved professional customer supplies the name, and the stored free-text
                    ' name is then ignored.
                    Return PlannedGivingProfessionalCustomer.LabelName
                End If
                Return MyBase.PlannedGivingProfessionalName
            End Get
            Set(ByVal Value As String)
                MyBase.PlannedGivingProfessionalName = Value
                ' Free text replaces any linked professional, so both customer ids are cleared.
                ' The sub-customer id becomes 0.
                MyBase.PlannedGivingProfessionalMasterCustomerId = String.Empty
                MyBase.PlannedGivingProfessionalSubCustomerId = Nothing
            End Set
        End Property

        '*****************************************************************************************************
        'Purpose:           Method to handle set the PlanStatuCode must keep updating the PlanStatusDate
        'Parameters:        Plan Status Code value
        'Returns:           N/A
        '*****************************************************************************************************
        Public Overrides Property PlanStatusCode() As ICode
            Get
                Return MyBase.PlanStatusCode
            End Get
            Set(ByVal Value As ICode)
                MyBase.PlanStatusCode = Value

                'If plan status code is changed, then update the PlanStatusDate
                If IsNewObjectFlag OrElse
                PlanStatusCodeString.StringsEqual(Me.GetOriginalPropertyValue("PlanStatusCode"), True) = False Then
                    PlanStatusDate = [Global].App.ServerDateTime.Date
                End If
            End Set
        End Property


#End Region

#Region " Plan Built Methods "

        '*****************************************************************************************************
        'Purpose:           Method to handle validation for the customer ids and the default activity
        'Parameters:        N/A
        'Returns:           N/A
        '*****************************************************************************************************
        Public Overrides Sub Validate()
            MyBase.Validate()

            'Is Customer Id Entered
            CustomerValidator.Assert(Me, "MasterCustomerId", "SubCustomerId", "", "", True)

            'Is Professional Customer Id Entered
            CustomerValidator.Assert(Me, "PlannedGivingProfessionalMasterCustomerId", "PlannedGivingProfessionalSubCustomerId", "", "", True)

            'See if we are new and add Activity
            If IsNewObjectFlag AndAlso
           Activities IsNot Nothing AndAlso Activities.Count = 0 Then
                ' Validate can run more than once, and the empty-list check keeps this to one
                ' default activity. When Activities is Nothing, no activity is created.
                CreateDefaultActivityRecord()
            End If
        End Sub

        '*****************************************************************************************************
        'Purpose:           Method to handle when a new record is created
        'Parameters:        None
        'Returns:           None
        '*****************************************************************************************************
        Public Overrides Sub SetDefaults()
            MyBase.SetDefaults()

            'Set the record creation date/time
            If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) Then
                ' A financial batch for the current organization and unit supplies its batch date
                ' as the creation date. Without one, the server date is used.
                Me.RecordCreationDate = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate
            Else
                Me.RecordCreationDate = [Global].App.ServerDateTime.Date
            End If

            'Set the default plan status date
            Me.PlanStatusDate = [Global].App.ServerDateTime.Date

        End Sub

        '*****************************************************************************************************
        'Purpose:           Method to handle when the fill process is complete
        'Parameters:        N/A
        'Returns:           N/A
        '*****************************************************************************************************
        Public Overrides Sub OnFillComplete()
            ' Runs after the base fill so the read-only state reflects the loaded professional id.
            MyBase.OnFillComplete()
            'Set readonly fields
            SetReadOnly()
        End Sub

        '*****************************************************************************************************
        'Purpose:           Set Read Only Fields based on data
        'Parameters:        N/A
        'Returns:           N/A
        '*****************************************************************************************************
        Private Sub SetReadOnly()

            'Apply Security Rules
            MyBase.[ReadOnly]("PlannedGivingProfessionalName") = PlannedGivingProfessionalMasterCustomerId.Length > 0

        End Sub

        '*****************************************************************************************************
        'Purpose:           Method to create a Default Activity Record
        'Parameters:        N/A
        'Returns:           N/A
        '*****************************************************************************************************
        Private Sub CreateDefaultActivityRecord()
            Dim NewActivity As ICustomerActivity = Nothing

            'Create the new Activity
            If Activities IsNot Nothing Then
                ' AddNew places the activity in Activities, so a later Validate sees a count of 1
                ' and does not add another.
                NewActivity = Activities.AddNew()
            End If

            'Set the field values
            If NewActivity IsNot Nothing Then
                With NewActivity
                    .Subsystem = (.Subsystem.List("FND")).ToCodeObject()
                    .ActivityDate = [Global].App.ServerDateTime.Date
                    .CallTopicCode = (.CallTopicCode.List("PLANNED_GIVING_DONATION")).ToCodeObject()
                    .ActivityCode = (.ActivityCode.List("PLANNED_GIVING")).ToCodeObject()
                    ' The call subcode uses the plan type code string, so the activity matches the
                    ' kind of gift. Each code must exist in its list for the lookup to succeed.
                    .CallTopicSubcode = (.CallTopicSubcode.List(PlanTypeCodeString)).ToCodeObject()
                    .ActivityText = PlanTypeCode.Description
                    .DetailDisplayFlag = False
                    .PrivateContactFlag = False
                    ' The employer is copied only when both the customer and their primary
                    ' employer resolve. Otherwise the employer fields keep the values AddNew gave
                    ' them.
                    If PlannedGivingCustomer IsNot Nothing AndAlso PlannedGivingCustomer.PrimaryEmployer IsNot Nothing Then
                        .EmployerMasterCustomer = PlannedGivingCustomer.PrimaryEmployer.MasterCustomerId
                        .EmployerSubCustomer = PlannedGivingCustomer.PrimaryEmployer.SubCustomerId
                    End If
                End With
            End If

        End Sub


#End Region

#End Region

    End Class

End Namespace
