' Extends the generated procurement location object to keep a single default location. The
' DefaultFlag setter looks up the current default, asks through UndefaultOtherLocationIssue
' whether to move it, and records a confirmed move in a private flag. GetCommands reads that flag
' and adds an update setting DEFAULT_FLAG to 'N' on every other FND_PROCUREMENT_LOCATION row. A
' new row becomes the default when none exists, and unchecking the current default is undone. A
' location is either a linked constituent or a typed LocationName, and setting one side clears the
' other.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.Base.CustomerInfo
Imports CALNENIX.DataAccess
Imports CALNENIX.Interfaces
Imports CALNENIX.Common

Namespace FundRaisingInfo

    <Serializable()> _
    Public Class FundRaisingProcurementLocation
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingProcurementLocation
        ''' <summary>
        ''' Id of the current default location as found by GetDefaultProcurementLocation. A value of
        ''' 0 means none has been found yet. The name beside it is used in the confirmation text.
        ''' </summary>
        Private _lngProcurementLocation As Long = 0
        Private _strProcurementLocationName As String = ""
        ''' <summary>
        ''' Set only after the user confirms moving the default. GetCommands consumes it and then
        ''' resets it.
        ''' </summary>
        Private _boolUpdateDefaultFlagonOtherLocation As Boolean = False

#Region "Constructors"
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
                       ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection,
                       ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub
#End Region

#Region "Properties"

        Public Overrides Property DefaultFlag As Boolean
            Get
                Return MyBase.DefaultFlag
            End Get
            Set(value As Boolean)
                ' The previous flag is kept so the change can be undone when the user declines or
                ' has not answered yet.
                Dim pblnDefaultFlag As Boolean = MyBase.DefaultFlag
                MyBase.DefaultFlag = value
                ' Reset on every assignment, so only the latest confirmed change leads to the
                ' other-location update.
                Me._boolUpdateDefaultFlagonOtherLocation = False
                If pblnDefaultFlag <> MyBase.DefaultFlag Then
                    ' The default is looked up only while nothing is cached. Later changes reuse
                    ' the cached id and name.
                    If _lngProcurementLocation = 0 Then
                        Me.GetDefaultProcurementLocation()
                    End If
                    If MyBase.DefaultFlag = True Then
                        ' A prompt is raised only when a different location is already the
                        ' default. With no default, or when this row is the default, the flag is
                        ' simply kept.
                        If (_lngProcurementLocation <> 0 AndAlso _lngProcurementLocation <> FundRaisingProcurementLocationId) Then
                            UndefaultOtherLocationIssue.Assert(True, Me, String.Format("Current default location is {0}.Do you want to change this to {1}?", _strProcurementLocationName, LocationName))
                            ' The issue is asserted and immediately read back by key to see
                            ' whether a response is already selected. With no response the change
                            ' is reverted, so the setter takes effect only when it runs again
                            ' after the user has answered.
                            Dim ObjIssue As IIssue = Me.ValidationIssues(UndefaultOtherLocationIssue.GetKey(Me))
                            If ObjIssue IsNot Nothing Then
                                If ObjIssue.Responses.SelectedResponse IsNot Nothing Then
                                    ' Only the No response reverts the change. Any other selected
                                    ' response confirms the move.
                                    If ObjIssue.Responses.SelectedResponse.Value = ObjIssue.Responses.Item(StandardResponseEnum.No).Value Then
                                        MyBase.DefaultFlag = pblnDefaultFlag
                                        Me._boolUpdateDefaultFlagonOtherLocation = False
                                    Else
                                        Me._boolUpdateDefaultFlagonOtherLocation = True
                                    End If
                                Else
                                    MyBase.DefaultFlag = pblnDefaultFlag
                                    Me._boolUpdateDefaultFlagonOtherLocation = False
                                End If
                                ' The issue is removed after it is read. This stops it from
                                ' lingering in ValidationIssues, which GetCommands requires to be
                                ' empty before it writes the update.
                                Me.ValidationIssues.Remove(ObjIssue)
                            End If
                        End If
                    Else
                        ' Unchecking the location that is the current default is undone. The
                        ' default can move only by checking another location.
                        If _lngProcurementLocation = MyBase.FundRaisingProcurementLocationId Then
                            MyBase.DefaultFlag = True
                        End If
                    End If
                End If
            End Set
        End Property

        Public Overrides Property LocationMasterCustomerId As String
            Get
                Return MyBase.LocationMasterCustomerId
            End Get
            Set(ByVal value As String)
                MyBase.LocationMasterCustomerId = value
                ' A linked constituent replaces the typed name, because the getter then returns
                ' LocationCustomer.LabelName.
                If MyBase.LocationMasterCustomerId.Length > 0 Then
                    MyBase.LocationName = ""
                End If
            End Set
        End Property

        Public Overrides Property LocationName As String
            Get
                If LocationMasterCustomerId.Length = 0 Then
                    Return MyBase.LocationName
                Else
                    Return LocationCustomer.LabelName
                End If
            End Get
            Set(ByVal value As String)
                ' The id is cleared through the base property, so the LocationMasterCustomerId
                ' override does not run.
                MyBase.LocationName = value
                MyBase.LocationMasterCustomerId = ""
                MyBase.LocationSubCustomerId = 0
                'We are assiging blank value to create dirty flag for the
                'object to call Save_post method
            End Set
        End Property

#End Region

#Region "Methods"

        Public Overrides Sub Validate()
            MyBase.Validate()
            ' Uses the LocationName getter, so a linked constituent's label satisfies the check as
            ' well as a typed name.
            ConstituentInfoIsRequiredIssue.Assert(LocationName.Length = 0, Me,
                "Either select location constituent or enter name.")
            CustomerValidator.Assert(Me, "SubgroupMasterCustomerId", "SubgroupSubCustomerId", "", "", True)
            CustomerValidator.Assert(Me, "ContactMasterCustomerId", "ContactSubCustomerId", "", "", True)
            CustomerValidator.Assert(Me, "LocationMasterCustomerId", "LocationSubCustomerId", "", "", True) ' Validate LocationCustomer related fields
        End Sub

        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()

            ' A new row becomes the default when no default location was found. The value goes
            ' through the DefaultFlag setter, and with no existing default no prompt is raised.
            Me.GetDefaultProcurementLocation()
            If _lngProcurementLocation = 0 Then
                DefaultFlag = True
            End If

        End Sub

        Public Overrides Function GetCommands() As IRequestSet
            Dim objUpdateDefaultFlag As UpdateRequest
            Dim objRequestSet As IRequestSet = New RequestSet()
            objUpdateDefaultFlag = New UpdateRequest()
            ' The update is written only when a move was confirmed and no validation issues
            ' remain. The flag is reset afterwards so a later save does not repeat the update.
            If ((Me._boolUpdateDefaultFlagonOtherLocation = True) AndAlso (Me.ValidationIssues.Count = 0)) Then
                With objUpdateDefaultFlag
                    .TableName = "FND_PROCUREMENT_LOCATION"
                    .AddColumn("DEFAULT_FLAG", Functions.QuoteString("N"))
                    .AddColumn("MODOPER", Functions.QuoteString(AddModOperatorAlias))
                    .AddColumn("MODDATE", Functions.QuoteString(Functions.InvariantDateFormat([Global].ServerDateTime.Date)))
                    ' The only condition excludes this row. Example: for id 12 the condition is
                    ' FND_PROCUREMENT_LOCATION_ID<>12, and every other row in the table gets
                    ' DEFAULT_FLAG 'N'.
                    .AddCondition(String.Format("FND_PROCUREMENT_LOCATION_ID<>{0}", FundRaisingProcurementLocationId.ToString()))
                End With
                If objRequestSet IsNot Nothing Then
                    objRequestSet.Add(objUpdateDefaultFlag)
                End If
                Me._boolUpdateDefaultFlagonOtherLocation = False
            End If
            ' The other-location update is added before this object's own commands in the returned
            ' set.
            objRequestSet.Add(MyBase.GetCommands())
            Return objRequestSet
        End Function

        ''' <summary>
        ''' Fills a location collection filtered to DefaultFlag "Y" and caches the first match's id
        ''' and name. If several locations are flagged, only the first one found is used.
        ''' </summary>
        Private Sub GetDefaultProcurementLocation()
            Dim objProcurementLocations As IFundRaisingProcurementLocations = Nothing

            If _lngProcurementLocation = 0 Then
                objProcurementLocations = CType(Me.GetCollection(Enumerations.NamespaceEnum.FundRaisingInfo,
                                                "FundRaisingProcurementLocations"), IFundRaisingProcurementLocations)
                With objProcurementLocations
                    .Filter.Add("DefaultFlag", "Y")
                    .Fill()
                End With
            End If
            If objProcurementLocations.Count > 0 Then
                _lngProcurementLocation = objProcurementLocations(0).FundRaisingProcurementLocationId
                _strProcurementLocationName = objProcurementLocations(0).LocationName
            End If
        End Sub
#End Region

    End Class
End Namespace
