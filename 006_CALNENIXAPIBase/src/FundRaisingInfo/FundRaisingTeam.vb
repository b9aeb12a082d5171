' Adds rules to a fundraising team: a saved team with credits or solicitors cannot be deleted, its
' begin date may not fall after its end date, and it counts as active only while the server date
' lies within its dates. It also keeps a cached list of the solicitors current on the server date.
' CurrentSolicitors builds that list lazily, and RefreshCurrentSolicitorsList rebuilds it after
' AddSolicitor or a successful RemoveSolicitor changes Solicitors.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo
<Serializable()>
Public Class FundRaisingTeam
    Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingTeam

#Region " Constructors "

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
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

#End Region

#Region " Properties "

    Public Overrides ReadOnly Property CanDelete() As Boolean
        Get
            Dim _vList As Boolean = MyBase.CanDelete
            ' An unsaved team keeps the base answer. A saved one is blocked by any credit or
            ' solicitor, even when the base would allow deletion.
            If Not Me.IsNewObjectFlag Then
                If Me.FundRasingCredits.Count > 0 OrElse Me.Solicitors.Count > 0 Then
                    _vList = False
                End If
            End If
            Return _vList
        End Get
    End Property


#End Region

#Region " Methods "

    ''' <summary>
    ''' The issue is raised only when an end date is set and the begin date is unset or later than
    ''' it. Equal dates pass, and a team without an end date is never flagged.
    ''' </summary>
    Public Overrides Sub Validate()
        MyBase.Validate()

        ' Start date must be before or equal to End date. 
        InvalidStartDateIssue.Assert(Me.EndDate <> Nothing AndAlso (Me.BeginDate = Nothing OrElse Me.BeginDate > Me.EndDate), Me)

    End Sub

    ''' <summary>
    ''' Cache behind CurrentSolicitors: Nothing until first built, then replaced by the collection
    ''' GetCollection returns on each refresh.
    ''' </summary>
    Private _CurrentSolicitorsList As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams = Nothing
    Public Overrides Sub RefreshCurrentSolicitorsList()
        _CurrentSolicitorsList = Me.GetCollection(Enumerations.NamespaceEnum.FundRaisingInfo, "FundRaisingCustomerSolicitorTeams")
        ' Unsaved solicitors are always included. Saved ones are included only when their begin
        ' date is not after today and their end date is unset or not before today, so a solicitor
        ' ending today still counts.
        For Each Solicitor As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam In Me.Solicitors
            If Not Solicitor.IsNewObjectFlag Then
                If Solicitor.BeginDate > [Global].App.ServerDateTime.Date Then
                    Continue For
                End If
                If Solicitor.EndDate <> Nothing Then
                    If Solicitor.EndDate < [Global].App.ServerDateTime.Date Then
                        Continue For
                    End If
                End If
            End If
            _CurrentSolicitorsList.Add(Solicitor)
        Next
    End Sub

    Public Overrides Function AddSolicitor() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam
        Dim BO As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam = Nothing
        ' The refresh follows AddNew so the new, unsaved solicitor is in the current list before
        ' the list change is raised.
        BO = Me.Solicitors.AddNew
        Me.RefreshCurrentSolicitorsList()
        ' CAst the CList to BusinessObjectCollection And raise the list Changed method so that object helper collection gets refreshed. 
        CType(Me.CurrentSolicitors, Core.BusinessObjectCollection).RaiseListChanged()
        Return BO
    End Function


    Public Overrides Function RemoveSolicitor(ByVal UniqueId As Integer) As Boolean
        Me.Solicitors.RemoveAt(Me.Solicitors.IndexOfUniqueId(UniqueId))
        ' Success is judged by the id no longer being found after RemoveAt, and the current list
        ' is rebuilt only in that case.
        If Me.Solicitors.IndexOfUniqueId(UniqueId) < 0 Then
            RefreshCurrentSolicitorsList()
            Return True
        End If
        Return False
    End Function

    Public Overrides ReadOnly Property CurrentSolicitors() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams
        Get
            If _CurrentSolicitorsList Is Nothing Then
                Me.RefreshCurrentSolicitorsList()
            End If
            Return _CurrentSolicitorsList
        End Get
    End Property

#End Region

#Region "properties"
    Public Overrides ReadOnly Property ActiveFlag() As Boolean
        Get
            ' Computed from the dates on each read rather than stored. An unset begin or end date
            ' never makes the team inactive, and a team whose end date is today is still active.
            If (MyBase.BeginDate <> Nothing AndAlso MyBase.BeginDate > [Global].App.ServerDateTime.Date) OrElse (MyBase.EndDate <> Nothing AndAlso MyBase.EndDate < [Global].App.ServerDateTime.Date) Then
                Return False
            End If
            Return True

        End Get
    End Property

#End Region

End Class
End Namespace
