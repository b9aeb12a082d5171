' Extends the generated meeting-product-location business object with primary-facility
' bookkeeping, schedule-master lookup and per-day room schedule creation. Setting
' PrimaryLocationFlag clears the flag on other locations of the same product and can raise
' _ChangePrimaryFacility, which Validate later uses to copy this location's customer ids onto the
' parent meeting product. AddScheduleMaster and RemoveScheduleMaster raise the two force-fill
' flags, so the next read of AllScheduleMasters or SessionProductScheduleMasters rebuilds its
' collection through GetScheduleMasters. The read-only state of PrimaryLocationFlag is reset in
' BuildRow, OnFillComplete and the setter, and is forced on when the grandparent object is a
' product of type "S".
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.Common
Imports CALNENIX.DataAccess

Namespace MeetingInfo
<Serializable>
Public Class MeetingProductLocation

    Inherits API.Generated.MeetingInfo.MeetingProductLocation

#Region "Declarations"
    ''' <summary>
    ''' When True, the next read of AllScheduleMasters rebuilds the collection instead of returning
    ''' the cached one.
    ''' </summary>
    Private _ForceFillAllScheduleMaster As Boolean
    ''' <summary>
    ''' Same role as the field above, for SessionProductScheduleMasters.
    ''' </summary>
    Private _ForceFillSessionScheduleMaster As Boolean
    Private _IsScheduleMastersFilled As Boolean
    Private _IsRoomMastersFilled As Boolean
    ''' <summary>
    ''' Set by the PrimaryLocationFlag setter when the parent meeting product still points at the
    ''' location that just lost the primary flag; Validate consumes and clears it.
    ''' </summary>
    Private _ChangePrimaryFacility As Boolean

#End Region


#Region "Base API 13.2 New Code"

    ''' <summary>
    ''' Deserialization constructor required by the Serializable attribute; the base class restores
    ''' the state.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
    End Sub

    Public Sub New(Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
        MyBase.New(Container, Row)
    End Sub


    Public Sub New(Schema As ISchema)
        MyBase.New(Schema)
    End Sub
#End Region '#Region "Base API 13.2 New Code"  

#Region "Base API 13.2 Code-Validation"

    ''' <summary>
    ''' Keeps each non-deleted location's primary flag consistent with the meeting product's current
    ''' facility customer. A location matching that facility is made primary. Any other primary
    ''' location is examined only when both it and the meeting product are Modified. Assert runs
    ''' once per non-deleted location, with True only in the previous-facility case.
    ''' </summary>
    Private Sub AddIssueforRemovalOfNonPrimaryLocations()
        Dim RemovePreviousPrimaryFacilityIssue As Boolean
        If Me.MeetingProductLocations.Count > 0 AndAlso ProductInfo IsNot Nothing AndAlso ProductInfo.MeetingProduct IsNot Nothing Then
            For Each oMeetingProductLocation As MeetingProductLocation In Me.MeetingProductLocations
                If oMeetingProductLocation.ObjectState = BusinessObjectState.MarkedForDelete Then
                    Continue For
                End If
                RemovePreviousPrimaryFacilityIssue = False
                If oMeetingProductLocation.MasterCustomerId = Me.ProductInfo.MeetingProduct.FacilityMasterCustomer AndAlso oMeetingProductLocation.SubCustomerId = Me.ProductInfo.MeetingProduct.FacilitySubCustomer Then
                    If Not oMeetingProductLocation.PrimaryLocationFlag Then
                        oMeetingProductLocation.PrimaryLocationFlag = True
                    End If
                ElseIf oMeetingProductLocation.PrimaryLocationFlag Then
                    If oMeetingProductLocation.ObjectState <> BusinessObjectState.MarkedForDelete Then

                        If oMeetingProductLocation.ObjectState = BusinessObjectState.Modified AndAlso Me.ProductInfo.MeetingProduct.ObjectState = BusinessObjectState.Modified Then
                            ' The Original row version gives the facility before the current
                            ' edits. Example: original facility A, current B; a primary location
                            ' for C has its flag cleared, while a primary location for A keeps it
                            ' and triggers the previous-facility issue.
                            If Me.ProductInfo.MeetingProduct.SourceRow.Item("Facility_Mast_Cust", DataRowVersion.Original) IsNot DBNull.Value AndAlso oMeetingProductLocation.MasterCustomerId <> Me.ProductInfo.MeetingProduct.SourceRow.Item("Facility_Mast_Cust", DataRowVersion.Original) Then
                                oMeetingProductLocation.PrimaryLocationFlag = False
                            ElseIf Me.ProductInfo.MeetingProduct.SourceRow.Item("Facility_Mast_Cust", DataRowVersion.Original) IsNot DBNull.Value AndAlso oMeetingProductLocation.MasterCustomerId = Me.ProductInfo.MeetingProduct.SourceRow.Item("Facility_Mast_Cust", DataRowVersion.Original) Then
                                RemovePreviousPrimaryFacilityIssue = True
                            End If
                        End If
                    End If
                End If
                DeletePreviousPrimaryFacilityIssue.Assert(RemovePreviousPrimaryFacilityIssue, oMeetingProductLocation)
            Next
        End If

    End Sub


    ''' <summary>
    ''' Raises the not-a-parent-meeting-product issue when the product type is one of the codes
    ''' InValidProduct rejects.
    ''' </summary>
    Private Sub ValidateProduct()
        If ProductInfo IsNot Nothing Then
            NotAParentMeetingProductIssue.Assert(InValidProduct(Me.ProductInfo.ProductTypeCodeString), Me, Me.ProductInfo.ProductCode)
        End If
    End Sub

    Private Function InValidProduct(ByVal ProductType As String) As Boolean
        Dim bValue As Boolean = False
        ' Upper-cased first so the comparison below is case-insensitive; a Nothing ProductType
        ' fails here.
        ProductType = ProductType.ToUpper
        bValue = StringsEqual(ProductType, "F") OrElse StringsEqual(ProductType, "BADGE") OrElse StringsEqual(ProductType, "EXAMPROD")
        Return bValue
    End Function

#End Region


#Region "Base API 13.2 Code-Extension"

    ''' <summary>
    ''' Builds a filtered collection of this location's non-deleted facility schedule masters.
    ''' AllMasters selects masters for the product and all its sub-products; otherwise only those
    ''' for SessionProductId are selected.
    ''' </summary>
    Private Function GetScheduleMasters(ByVal AllMasters As Boolean) As IMeetingRoomScheduleMasters

        Dim sCriteria As String = ""
        Dim oScheduleMasters As IMeetingRoomScheduleMasters = CType(GetCollection(NamespaceEnum.MeetingInfo, "MeetingRoomScheduleMasters"), IMeetingRoomScheduleMasters)
        If AllMasters AndAlso Me.ProductInfo IsNot Nothing Then
            ' A count of one or less is treated as not yet loaded, so the collection is filled
            ' before its product ids are read.
            If Me.ProductInfo.SubProductsWithParent.Count <= 1 Then
                Me.ProductInfo.SubProductsWithParent.Fill(True, True, False)
            End If
            For Each oProduct As IProduct In Me.ProductInfo.SubProductsWithParent
                ' Each id is wrapped in colons so the substring test below cannot match a partial
                ' id. For ids 10 and 25 the criteria become ":10::25:", which contains ":25:" but
                ' not ":2:".
                sCriteria = sCriteria & String.Format(":{0}:", oProduct.ProductId.ToString)

            Next
        Else
            sCriteria = String.Format(":{0}:", SessionProductId.ToString)
        End If
        For Each oFacilityScheduleMaster As IMeetingRoomScheduleMaster In FacilityScheduleMasters
            If oFacilityScheduleMaster.ObjectState <> BusinessObjectState.MarkedForDelete Then
                If sCriteria.IndexOf(String.Format(":{0}:", oFacilityScheduleMaster.ProductId.ToString)) >= 0 Then
                    ' HashCode takes the object's unique id, and RemoveScheduleMaster looks
                    ' masters up by that same value.
                    oFacilityScheduleMaster.HashCode = oFacilityScheduleMaster.ObjectUniqueId
                    oScheduleMasters.Add(oFacilityScheduleMaster)
                End If
            End If


        Next
        Return oScheduleMasters

    End Function

    ''' <summary>
    ''' InvSession chooses between the room's schedule details and its schedule masters; only the
    ''' chosen list is emptied.
    ''' </summary>
    Public Sub RemoveRoomSchedule(ByVal oRoomCapacity As IMeetingRoomCapacity, ByVal InvSession As Boolean)
        If InvSession Then

            If oRoomCapacity.RoomDetails.Count > 0 Then
                ' Removal runs from the last index down so RemoveAt does not shift the positions
                ' still to be visited.
                For i = oRoomCapacity.RoomDetails.Count - 1 To 0 Step -1
                    oRoomCapacity.RoomDetails.RemoveAt(i)
                Next
            End If
            Exit Sub
        End If
        If oRoomCapacity.RoomMasters.Count > 0 Then
            For i = oRoomCapacity.RoomMasters.Count - 1 To 0 Step -1
                oRoomCapacity.RoomMasters.RemoveAt(i)
            Next
        End If

    End Sub


    ''' <summary>
    ''' Adds one record per calendar day from StartDate through EndDate. Each record starts on its
    ''' day at StartDate's time and ends on the same day at EndDate's time. For day 1 09:00 to day 3
    ''' 17:00 this yields three records, each 09:00 to 17:00. If the start time is later than the
    ''' end time, the last day fails the loop test and is skipped. A SessionProductId of 0 means
    ''' this object's own ProductId.
    ''' </summary>
    Public Sub CreateScheduleRecords(ByVal oRoomCapacity As IMeetingRoomCapacity, ByVal StartDate As Date, ByVal EndDate As Date, Optional ByVal InvSession As Boolean = False, Optional ByVal SessionProductId As Int64 = 0)

        If InvSession Then
            Do While StartDate <= EndDate
                Dim oNewScheduleDetail As IMeetingRoomScheduleDetail = oRoomCapacity.RoomDetails.AddNew
                With oNewScheduleDetail
                    If SessionProductId = 0 Then
                        .ProductId = Me.ProductId
                    Else
                        .ProductId = SessionProductId
                    End If
                    .StartDate = StartDate
                    ' The end is composed as text from the current day's date and EndDate's time,
                    ' then parsed back with the current culture's formats.
                    .EndDate = Date.Parse(StartDate.ToShortDateString & " " & EndDate.ToLongTimeString)
                End With
                StartDate = StartDate.AddDays(1)
            Loop
            Exit Sub
        End If
        ' Same per-day loop as above, but creating schedule masters instead of details.
        Do While StartDate <= EndDate
            Dim oNewScheduleMaster As IMeetingRoomScheduleMaster = oRoomCapacity.RoomMasters.AddNew
            With oNewScheduleMaster
                If SessionProductId = 0 Then
                    .ProductId = Me.ProductId
                Else
                    .ProductId = SessionProductId
                End If
                .StartDate = StartDate
                .EndDate = Date.Parse(StartDate.ToShortDateString & " " & EndDate.ToLongTimeString)
            End With
            StartDate = StartDate.AddDays(1)
        Loop
    End Sub

    ''' <summary>
    ''' Locks the primary flag when the grandparent object is a product of type "S".
    ''' </summary>
    Private Sub SetReadonlyPrimaryLocationFlag()
        If Me.ParentObject IsNot Nothing AndAlso Me.ParentObject.ParentObject IsNot Nothing AndAlso
            TypeOf Me.ParentObject.ParentObject Is IProduct AndAlso StringsEqual(CType(Me.ParentObject.ParentObject, IProduct).ProductTypeCodeString, "S") Then
            Me.Readonly("PrimaryLocationFlag") = True
        End If
    End Sub

#Region "Base API 13.2 Code- Overrides"


    Protected Overrides Sub BuildRow()
        MyBase.BuildRow()
        'Make the readonly flag False after BuildRow is done since the logic in BuildRow
        'sets it to the actual value.
        Me.Readonly("PrimaryLocationFlag") = False
        SetReadonlyPrimaryLocationFlag()
        ' A rebuilt row resets the filled markers so nothing filled for the previous row is
        ' assumed.
        _IsScheduleMastersFilled = False
        _IsRoomMastersFilled = False
    End Sub

    ''' <summary>
    ''' Returns Nothing when this location is marked for delete, ProductId is not positive, or no
    ''' facility customer is set or loaded. Otherwise it adds a master for this facility and forces
    ''' both cached master collections to rebuild on their next read.
    ''' </summary>
    Public Overrides Function AddScheduleMaster(ProductId As Long) As IMeetingRoomScheduleMaster
        Dim oScheduleMaster As IMeetingRoomScheduleMaster = Nothing

        If Not Me.ObjectState = BusinessObjectState.MarkedForDelete AndAlso ProductId > 0 AndAlso Me.MasterCustomerId.Length > 0 AndAlso Me.Customer IsNot Nothing Then
            oScheduleMaster = FacilityScheduleMasters.AddNew()

            oScheduleMaster.ProductId = ProductId
            oScheduleMaster.FacilityMasterCustomer = Me.MasterCustomerId
            oScheduleMaster.FacilitySubCustomer = Me.SubCustomerId
            Me._ForceFillAllScheduleMaster = True
            Me._ForceFillSessionScheduleMaster = True

        End If
        Return oScheduleMaster
    End Function

    ''' <summary>
    ''' Rebuilt lazily on the first read and after any add or remove. The setter discards
    ''' assignments, so only the getter changes the cached value.
    ''' </summary>
    Public Overrides Property AllScheduleMasters As IMeetingRoomScheduleMasters
        Get
            If MyBase.AllScheduleMasters Is Nothing OrElse _ForceFillAllScheduleMaster Then
                _ForceFillAllScheduleMaster = False
                MyBase.AllScheduleMasters = GetScheduleMasters(True)


            End If
            Return MyBase.AllScheduleMasters
        End Get
        Set(value As IMeetingRoomScheduleMasters)
            ' Do Nothing 
        End Set
    End Property
    ''' <summary>
    '''  Create Schedule Detail for the specified room
    ''' </summary>
    Public Overrides Function CreateSchedule(ByVal FacilityRoomId As String, ByVal ConfigurationCode As String, ByVal StartDate As Date, ByVal EndDate As Date, _
                              Optional ByVal ProductId As Int64 = 0, Optional ByVal InvSession As Boolean = False) As Boolean

        ' Room ids and configuration codes are compared after lower-casing both sides. Every
        ' matching room and configuration pair gets records, and the result is True even when
        ' nothing matched.
        For Each oFacilityRoom As IMeetingFacilityRoom In Me.Rooms
            If StringsEqual(oFacilityRoom.FacilityRoomId.ToLower, FacilityRoomId.ToLower) Then
                For Each oRoomCapacity As IMeetingRoomCapacity In oFacilityRoom.RoomCapacities
                    If StringsEqual(oRoomCapacity.ConfigurationCodeString.ToLower, ConfigurationCode.ToLower) Then
                        CreateScheduleRecords(oRoomCapacity, StartDate, EndDate, InvSession, ProductId)
                    End If
                Next
            End If
        Next
        Return True

    End Function
    ''' <summary>
    ''' Removes the schedule records of the specified room and configuration
    ''' </summary>
    Public Overrides Function RemoveSchedule(ByVal FacilityRoomId As String, ByVal ConfigCode As String, ByVal InvSession As Boolean) As Boolean

        ' Matching follows CreateSchedule, and the result is likewise always True.
        For Each oFacilityRoom As IMeetingFacilityRoom In Me.Rooms
            If StringsEqual(oFacilityRoom.FacilityRoomId.ToLower, FacilityRoomId.ToLower) Then
                For Each oRoomCapacity As IMeetingRoomCapacity In oFacilityRoom.RoomCapacities
                    If StringsEqual(oRoomCapacity.ConfigurationCodeString.ToLower, ConfigCode.ToLower) Then
                        RemoveRoomSchedule(oRoomCapacity, InvSession)
                    End If
                Next
            End If
        Next
        Return True

    End Function

    Public Overrides ReadOnly Property FacilityLabelName As String
        Get
            Dim Value As String = ""
            ' Yields an empty string when no facility customer id is set or the customer object is
            ' not available.
            If Me.MasterCustomerId.Length > 0 AndAlso Me.Customer IsNot Nothing Then
                Value = Me.Customer.LabelName
            End If
            Return Value
        End Get
    End Property

    Public Overrides ReadOnly Property FacilityLastName As String
        Get
            Dim Value As String = ""
            ' Same guard as FacilityLabelName.
            If Me.MasterCustomerId.Length > 0 AndAlso Me.Customer IsNot Nothing Then
                Value = Me.Customer.LastName
            End If
            Return Value
        End Get
    End Property

    ''' <summary>
    ''' Returns the first non-deleted master for the parent product and room whose span covers the
    ''' request, widened by SetupTime minutes before and BreakdownTime minutes after. With setup 30,
    ''' breakdown 15 and a 10:00–12:00 request, a master must start by 09:30 and end no earlier than
    ''' 12:15. Returns Nothing when none qualifies.
    ''' </summary>
    Public Overrides Function IsDetailValid(ByVal ParentProductId As Long, ByVal FacilityRoomId As String, ByVal StartDate As Date, ByVal EndDate As Date, Optional ByVal SetupTime As Integer = 0, Optional ByVal BreakdownTime As Integer = 0) As IMeetingRoomScheduleMaster
        Dim valid As Boolean = False
        Dim oScheduleMaster As IMeetingRoomScheduleMaster = Nothing

        ' Clearing SessionProductId is a side effect seen by every later caller, including
        ' GetScheduleMasters(False).
        Me.SessionProductId = Nothing
        For Each oFacilityScheduleMaster As IMeetingRoomScheduleMaster In FacilityScheduleMasters
            If oFacilityScheduleMaster.ObjectState <> BusinessObjectState.MarkedForDelete AndAlso oFacilityScheduleMaster.ProductId = ParentProductId _
                    AndAlso oFacilityScheduleMaster.FacilityRoomIDString = FacilityRoomId AndAlso _
                    oFacilityScheduleMaster.StartDate <= DateAdd(DateInterval.Minute, -SetupTime, StartDate) AndAlso oFacilityScheduleMaster.EndDate >= DateAdd(DateInterval.Minute, BreakdownTime, EndDate) Then
                valid = True
                oScheduleMaster = oFacilityScheduleMaster
                Exit For
            End If
        Next
        If Not valid Then
            oScheduleMaster = Nothing
        End If

        Return oScheduleMaster
    End Function

    ''' <summary>
    ''' Returns an empty string on success and an error message otherwise. The HashCode argument is
    ''' compared with ObjectUniqueId, the value GetScheduleMasters copies into each master's
    ''' HashCode.
    ''' </summary>
    Public Overrides Function RemoveScheduleMaster(ByVal HashCode As Integer) As String


        Dim oScheduleMaster As IMeetingRoomScheduleMaster = Nothing

        Dim sError As String = "Unable to Delete Schedule"

        For Each oFacilityScheduleMaster As IMeetingRoomScheduleMaster In FacilityScheduleMasters
            If oFacilityScheduleMaster.ObjectState <> BusinessObjectState.MarkedForDelete AndAlso oFacilityScheduleMaster.ObjectUniqueId = HashCode Then
                oScheduleMaster = oFacilityScheduleMaster
                sError = ""
                Exit For
            End If
        Next

        If oScheduleMaster IsNot Nothing Then
            ' Any detail not marked for delete blocks removal, so the master is kept.
            For Each oScheduleDetail As IMeetingRoomScheduleDetail In oScheduleMaster.AllScheduleDetails
                If oScheduleDetail.ObjectState <> BusinessObjectState.MarkedForDelete Then
                    sError = "Details Exist. Cannot delete."
                End If
            Next

            If sError.Length = 0 Then
                Me.FacilityScheduleMasters.Remove(oScheduleMaster)
                ' Both cached collections may hold the removed master, so both are forced to
                ' rebuild.
                _ForceFillAllScheduleMaster = True
                _ForceFillSessionScheduleMaster = True
            End If
        End If

        Return sError

    End Function


    ''' <summary>
    ''' Rebuilds lazily like AllScheduleMasters, but only with masters for SessionProductId.
    ''' </summary>
    Public Overrides Property SessionProductScheduleMasters As IMeetingRoomScheduleMasters
        Get
            If MyBase.SessionProductScheduleMasters Is Nothing OrElse _ForceFillSessionScheduleMaster Then
                _ForceFillSessionScheduleMaster = False
                MyBase.SessionProductScheduleMasters = GetScheduleMasters(False)

            End If
            Return MyBase.SessionProductScheduleMasters
        End Get
        Set(value As IMeetingRoomScheduleMasters)
            'Do Nothing
        End Set

    End Property
    ''' <summary>
    ''' Deleted locations skip validation. When this location just became primary, its customer ids
    ''' are copied to the parent meeting product. They are also copied to the parent product's
    ''' meeting product when the parent is a sub-product.
    ''' </summary>
    Public Overrides Sub Validate()
        If Not Me.ObjectState = BusinessObjectState.MarkedForDelete Then
            MyBase.Validate()

            If _ChangePrimaryFacility AndAlso Me.PrimaryLocationFlag AndAlso Me.ParentObject IsNot Nothing AndAlso TypeOf Me.ParentObject Is IMeetingProduct Then
                Dim oMeetingProduct As IMeetingProduct = CType(Me.ParentObject, IMeetingProduct)
                oMeetingProduct.FacilityMasterCustomer = Me.MasterCustomerId
                oMeetingProduct.FacilitySubCustomer = Me.SubCustomerId
                If oMeetingProduct.ProductId <> oMeetingProduct.ParentProductID Then
                    oMeetingProduct.ProductInfo.ParentProductInfo.MeetingProduct.FacilityMasterCustomer = Me.MasterCustomerId
                    oMeetingProduct.ProductInfo.ParentProductInfo.MeetingProduct.FacilitySubCustomer = Me.SubCustomerId
                End If
                ' Cleared so the facility is copied only once per change of the primary flag.
                _ChangePrimaryFacility = False
            End If
            ValidateProduct()
        End If
    End Sub
    Public Overrides Sub OnFillComplete()
        MyBase.OnFillComplete()
        ' A location loaded as primary starts read-only and a non-primary one editable; the type
        ' "S" rule is applied afterwards and can only add the lock.
        Me.Readonly("PrimaryLocationFlag") = PrimaryLocationFlag
        SetReadonlyPrimaryLocationFlag()
    End Sub


    ''' <summary>
    ''' Deletion is refused when this location belongs to a parent product, is already Deleted, and
    ''' its parent object is a new, modified meeting product whose own product is not a parent
    ''' product.
    ''' </summary>
    Public Overrides ReadOnly Property CanDelete As Boolean
        Get
            Dim bValue = MyBase.CanDelete
            'Don't delete if a Parent product and Session Product Parent ID is being Edited.
            If (Me.ProductInfo IsNot Nothing) AndAlso (Me.ParentObject IsNot Nothing) _
                            AndAlso Me.ProductInfo.IsParentProduct _
                            AndAlso Me.ObjectState = BusinessObjectState.Deleted _
                            AndAlso Me.ParentObject.ObjectState = BusinessObjectState.Modified _
                            AndAlso Me.ParentObject.IsNewObjectFlag _
                            AndAlso TypeOf Me.ParentObject Is IMeetingProduct _
                            AndAlso Not CType(Me.ParentObject, IMeetingProduct).ProductInfo.IsParentProduct Then
                bValue = False
            End If
            Return bValue
        End Get
    End Property
    ''' <summary>
    ''' Builds an update setting the facility columns of the MTG_PRODUCT row for the given id. The
    ''' master id is quoted as text and the sub id is written as a bare number.
    ''' </summary>
    Private Function GetCommandForUpdateMtgProduct(MtgProductId As Long) As CALNENIX.Interfaces.IRequest
        Dim oUpdateRequest As UpdateRequest = Nothing
        oUpdateRequest = New UpdateRequest
        oUpdateRequest.TableName = "MTG_PRODUCT"
        oUpdateRequest.AddColumn("FACILITY_MAST_CUST", Functions.QuoteString(Me.MasterCustomerId))
        oUpdateRequest.AddColumn("FACILITY_SUB_CUST", CStr(Me.SubCustomerId))

        oUpdateRequest.AddCondition(String.Format("PRODUCT_ID = {0}", MtgProductId))
        Return oUpdateRequest

    End Function

    Public Overrides Property PrimaryLocationFlag As Boolean
        Get
            Return MyBase.PrimaryLocationFlag

        End Get
        Set(value As Boolean)
            ' The read-only lock is lifted for the duration of the change; the last line restores
            ' it to the new value, so a primary location ends up locked.
            Me.Readonly("PrimaryLocationFlag") = False
            Dim PrevMasterCustomerId As String = String.Empty
            Dim oPrevSubCustomerId As Integer 'Failure of save when Both primary flag value is changed and Facility is changed for same product is fixed
            MyBase.PrimaryLocationFlag = value
            If MyBase.PrimaryLocationFlag Then
                ' Every location in the same container with this ProductId is a candidate to lose
                ' the primary flag, keeping at most one primary per product.
                Dim LocationsArray As IBusinessObject() = Me.Container.FindAll("ProductId", Me.ProductId)
                If LocationsArray IsNot Nothing AndAlso LocationsArray.Length > 0 Then
                    'Session Object Location would have Product ID and ParentProductId. If Both are same then its for parent product.

                    For Each SessionObjectLocation As MeetingProductLocation In LocationsArray
                        If Not (StringsEqual(SessionObjectLocation.MasterCustomerId, Me.MasterCustomerId) AndAlso SessionObjectLocation.SubCustomerId = Me.SubCustomerId) Then
                            If SessionObjectLocation.PrimaryLocationFlag Then
                                PrevMasterCustomerId = SessionObjectLocation.MasterCustomerId
                                oPrevSubCustomerId = SessionObjectLocation.SubCustomerId
                                ' The recursive set with False clears the sibling's flag without
                                ' searching further. If several siblings are cleared, only the
                                ' last one's ids are kept.
                                SessionObjectLocation.PrimaryLocationFlag = False
                            End If
                        End If
                    Next
                End If
            End If
            If Me.ParentObject IsNot Nothing AndAlso TypeOf Me.ParentObject Is IMeetingProduct Then
                With CType(Me.ParentObject, IMeetingProduct)
                    ' If no sibling was cleared, the comparison is against an empty master id and
                    ' sub id 0, which holds only when the parent has no facility set.
                    If .FacilityMasterCustomer = PrevMasterCustomerId AndAlso .FacilitySubCustomer = oPrevSubCustomerId Then
                        Me._ChangePrimaryFacility = True
                    End If
                End With
            End If
            Me.Readonly("PrimaryLocationFlag") = value
        End Set
    End Property

#End Region

#End Region
End Class
End Namespace
