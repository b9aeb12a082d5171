' Extends the generated volunteer-reference object so that the reference's name, phone and e-mail
' follow the referenced customer. Setting ReferenceMasterCustomerId copies those three values from
' ReferenceCustomerInfo and locks them. Clearing it unlocks and empties them. OnFillComplete
' reapplies the same lock state after a load but copies nothing. Changing the status code stamps
' the status date, and Validate adds a customer check only when a master id is present.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Namespace CustomerInfo
<Serializable()> _
Public Class CustomerVolunteerReference
    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerVolunteerReference

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    Public Overrides Property ReferenceMasterCustomerId() As String
        Get
            Return MyBase.ReferenceMasterCustomerId
        End Get
        Set(ByVal value As String)
            MyBase.ReferenceMasterCustomerId = value
            ' Nothing and "" both take the unlocking branch.
            If Not String.IsNullOrEmpty(value) Then
                ' The base value is stored first, and then the three fields are filled before they
                ' are locked. If ReferenceCustomerInfo is Nothing, the fields keep their current
                ' values but are still locked.
                SetReferenceCustomerInfo()
                Me.[ReadOnly]("ReferenceLabelName") = True
                Me.[ReadOnly]("ReferencePrimaryPhone") = True
                Me.[ReadOnly]("ReferencePrimaryEmailAddress") = True
            Else
                ' Each field is made writable before it is emptied.
                Me.[ReadOnly]("ReferenceLabelName") = False
                ReferenceLabelName = String.Empty
                Me.[ReadOnly]("ReferencePrimaryPhone") = False
                ReferencePrimaryPhone = String.Empty
                Me.[ReadOnly]("ReferencePrimaryEmailAddress") = False
                ReferencePrimaryEmailAddress = String.Empty
            End If
        End Set
    End Property
    Public Overrides Property ReferenceStatusCode() As API.Core.ICode
        Get
            Return MyBase.ReferenceStatusCode
        End Get
        Set(ByVal value As API.Core.ICode)
            MyBase.ReferenceStatusCode = value
            ' Every assignment, including Nothing, sets the status date to the server's current
            ' date with the time removed.
            ReferenceStatusDate = [Global].App.ServerDateTime.Date
        End Set
    End Property

    Public Overrides Sub OnFillComplete()
        MyBase.OnFillComplete()
        ' This reads Length directly, so the id must not be Nothing after a fill. Only the locks
        ' are set here; the values are not recopied.
        If ReferenceMasterCustomerId.Length > 0 Then
            Me.[ReadOnly]("ReferenceLabelName") = True
            Me.[ReadOnly]("ReferencePrimaryPhone") = True
            Me.[ReadOnly]("ReferencePrimaryEmailAddress") = True
        Else
            Me.[ReadOnly]("ReferenceLabelName") = False
            Me.[ReadOnly]("ReferencePrimaryPhone") = False
            Me.[ReadOnly]("ReferencePrimaryEmailAddress") = False
        End If
    End Sub
    Public Overrides Sub Validate()
        MyBase.Validate()
        ' An empty id skips the customer check entirely.
        If ReferenceMasterCustomerId.Length > 0 Then
            CustomerValidator.Assert(Me, "ReferenceMasterCustomerId", "ReferenceSubCustomerId", "", "", True)
        End If
    End Sub
    Private Sub SetReferenceCustomerInfo()
        If Not ReferenceCustomerInfo Is Nothing Then
            ReferenceLabelName = ReferenceCustomerInfo.LabelName
            ReferencePrimaryPhone = ReferenceCustomerInfo.PrimaryPhone
            ReferencePrimaryEmailAddress = ReferenceCustomerInfo.PrimaryEmailAddress
        End If
    End Sub
End Class
End Namespace
