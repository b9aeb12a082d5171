' Keeps a customer's emergency contacts ranked by a 1-based Priority with no gaps. Outside
' recursion, setting Priority routes to MovePriorityUp or MovePriorityDown. These shift each
' contact between the old and new place by one and set PreventRecursion on each so its setter only
' stores the value. BuildRow gives a new row the contact count as its priority. Changing
' SubCustomerId recomputes the priority through GetNextPrioritySeq, which may read stored contacts
' or move this contact to last place. ValidatePriority gates each move and records or clears an
' InvalidPriorityIssue.
Namespace CustomerInfo

<Serializable()>
Public Class CustomerCommunicationEmergencyContact : Inherits CALNENIX.API.Generated.CustomerInfo.CustomerCommunicationEmergencyContact

#Region "Constructors"
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub
#End Region

    ''' <summary>
    ''' A new row takes the current number of the customer's emergency contacts as its priority;
    ''' without CustomerInfo the base value stays.
    ''' </summary>
    Protected Overrides Sub BuildRow()
        MyBase.BuildRow()
        If Not Me.CustomerInfo Is Nothing Then
            MyBase.Priority = Me.CustomerInfo.CommunicationEmergencyContacts.Count
        End If
    End Sub

    ''' <summary>
    ''' Moves this contact to a larger priority number. Example: priorities 1,2,3,4 with this at 2
    ''' moved to 4: the contacts at 3 and 4 (above 2, at most 4) become 2 and 3, then this takes 4.
    ''' With the default -1 and this already last, -1 fails ValidatePriority, so an issue is
    ''' recorded and nothing moves.
    ''' </summary>
    Public Overrides Sub MovePriorityDown(Optional ByVal ChangePriority As Integer = -1)
        Dim oCustomerCommunicationEmergencyContact As CALNENIX.API.CustomerInfo.ICustomerCommunicationEmergencyContact
        ' The original priority is kept, because the base value changes only after the loop and
        ' the range test must use the starting place.
        Dim ObjectPriority = Priority
        Dim iIndex As Integer
        Dim col = CType(Container, CALNENIX.API.CustomerInfo.ICustomerCommunicationEmergencyContacts)
        If (ChangePriority = -1) Then
            If Priority <> col.Count Then
                ChangePriority = Priority + 1
            End If
        End If
        If Not ValidatePriority(ChangePriority) Then Return
        For iIndex = 0 To col.Count - 1
            oCustomerCommunicationEmergencyContact = col.Item(iIndex)
            ' With the flag set, the neighbour's Priority setter stores the value directly instead
            ' of starting its own move and recursing back here.
            oCustomerCommunicationEmergencyContact.PreventRecursion = True
            ' This contact is skipped by UniqueKey; its own value is written once after the loop.
            If Not Me.UniqueKey = oCustomerCommunicationEmergencyContact.UniqueKey Then
                If CInt(oCustomerCommunicationEmergencyContact.Priority) > CInt(ObjectPriority) AndAlso CInt(oCustomerCommunicationEmergencyContact.Priority) <= ChangePriority Then
                    oCustomerCommunicationEmergencyContact.Priority -= 1
                End If
            End If
            oCustomerCommunicationEmergencyContact.PreventRecursion = False
            oCustomerCommunicationEmergencyContact = Nothing
        Next
        ' A lone contact always ends at priority 1.
        If col.Count = 1 Then
            MyBase.Priority = 1
        Else
            MyBase.Priority = ChangePriority
        End If
    End Sub

    ''' <summary>
    ''' Moves this contact to a smaller priority number. Example: priorities 1,2,3,4 with this at 4
    ''' moved to 2: the contacts at 2 and 3 (at least 2, below 4) become 3 and 4, then this takes 2.
    ''' With the default -1 and this already first, validation fails and nothing moves.
    ''' </summary>
    Public Overrides Sub MovePriorityUp(Optional ByVal ChangePriority As Integer = -1)
        Dim oCustomerCommunicationEmergencyContact As CALNENIX.API.CustomerInfo.ICustomerCommunicationEmergencyContact
        Dim ObjectPriority = Priority
        Dim iIndex As Integer
        Dim col = CType(Container, CALNENIX.API.CustomerInfo.ICustomerCommunicationEmergencyContacts)
        If (ChangePriority = -1) Then
            If Priority <> 1 Then
                ChangePriority = Priority - 1
            End If
        End If
        If Not ValidatePriority(ChangePriority) Then Return
        For iIndex = 0 To col.Count - 1
            oCustomerCommunicationEmergencyContact = col.Item(iIndex)
            oCustomerCommunicationEmergencyContact.PreventRecursion = True
            If Not Me.UniqueKey = oCustomerCommunicationEmergencyContact.UniqueKey Then
                If CInt(oCustomerCommunicationEmergencyContact.Priority) < CInt(ObjectPriority) AndAlso CInt(oCustomerCommunicationEmergencyContact.Priority) >= ChangePriority Then
                    oCustomerCommunicationEmergencyContact.Priority += 1
                End If
            End If
            oCustomerCommunicationEmergencyContact.PreventRecursion = False
            oCustomerCommunicationEmergencyContact = Nothing

        Next
        If col.Count = 1 Then
            MyBase.Priority = 1
        Else
            MyBase.Priority = ChangePriority
        End If
    End Sub

    ''' <summary>
    ''' Setting an equal value does nothing; a smaller value moves up, a larger one moves down.
    ''' During a neighbour's shift, the value is stored as given.
    ''' </summary>
    Public Overrides Property Priority() As Integer
        Get
            Return MyBase.Priority
        End Get
        Set(value As Integer)
            If Not PreventRecursion Then
                If MyBase.Priority > value Then
                    MovePriorityUp(value)
                ElseIf MyBase.Priority < value Then
                    MovePriorityDown(value)
                End If
            Else
                MyBase.Priority = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' After the id is stored, the priority is recomputed; -1 means it was already set by a move or
    ''' should stay as it is.
    ''' </summary>
    Public Overrides Property SubCustomerId() As Integer
        Get
            Return MyBase.SubCustomerId
        End Get
        Set(value As Integer)
            MyBase.SubCustomerId = value
            Dim nextPrioritySeq = GetNextPrioritySeq()
            If nextPrioritySeq <> -1 Then
                MyBase.Priority = nextPrioritySeq
            End If
        End Set
    End Property
    ''' <summary>
    ''' Returns 1 or the highest stored priority plus 1. Example: stored priorities 1, 2 and 3
    ''' give 4. With several contacts in the list, this contact moves to the last place and -1 is
    ''' returned.
    ''' </summary>
    Private Function GetNextPrioritySeq() As Integer
        Dim emergencyCtcts As CALNENIX.API.CustomerInfo.ICustomerCommunicationEmergencyContacts

        ' A separate collection is fetched so that stored contacts can be queried; the container
        ' holds only the objects in memory.
        emergencyCtcts = CType(GetCollection(CALNENIX.Enumerations.NamespaceEnum.CustomerInfo, "CustomerCommunicationEmergencyContacts"), CALNENIX.API.CustomerInfo.ICustomerCommunicationEmergencyContacts)
        ' Taken when this is the only contact in the container and both customer ids are set.
        If CType(Me.Container, CALNENIX.API.CustomerInfo.ICustomerCommunicationEmergencyContacts).Count = 1 AndAlso Not String.IsNullOrEmpty(Me.MasterCustomerId) AndAlso Me.SubCustomerId >= 0 Then  'New not stored object, first contact object added and we have SubCustomerId
            ' The IsRecordsExist flag is used once: it is reset and priority 1 is returned.
            If CType(Me.Container, CALNENIX.API.CustomerInfo.ICustomerCommunicationEmergencyContacts).IsRecordsExist Then             'New Not stored object in deleted record case
                CType(Me.Container, CALNENIX.API.CustomerInfo.ICustomerCommunicationEmergencyContacts).IsRecordsExist = False
                Return 1
            Else
                If Not emergencyCtcts Is Nothing Then
                    ' Both ids filter the query, so Fill loads only this customer's stored
                    ' contacts.
                    emergencyCtcts.Filter.Add("MasterCustomerId", Me.MasterCustomerId)
                    emergencyCtcts.Filter.Add("SubCustomerId", CStr(Me.SubCustomerId))
                    emergencyCtcts.Fill()
                    If emergencyCtcts.Count = 0 Then
                        Return 1
                    ElseIf emergencyCtcts.Count > 0 Then
                        ' An ascending sort puts the highest stored priority in the last item.
                        emergencyCtcts.Sort("Priority", System.ComponentModel.ListSortDirection.Ascending)
                        Return emergencyCtcts.Item(emergencyCtcts.Count - 1).Priority + 1
                    End If
                End If
            End If
        ElseIf CType(Me.Container, CALNENIX.API.CustomerInfo.ICustomerCommunicationEmergencyContacts).Count > 1 Then              'Subcustomer changed case
            emergencyCtcts = CType(Me.Container, CALNENIX.API.CustomerInfo.ICustomerCommunicationEmergencyContacts)
            ' The container is sorted by priority before this contact is moved to position Count,
            ' which is last place.
            Me.Container.Sort("Priority", System.ComponentModel.ListSortDirection.Ascending)
            ' This contact moves to the last place and the contacts after it move up one place,
            ' so the priority is already set here.
            MovePriorityDown(emergencyCtcts.Count)
            Return -1
        Else
            ' An empty container or missing ids return -1, so the priority is left unchanged.
            Return -1
        End If

        ' Reached only when no collection was returned; the caller then writes the current
        ' priority back unchanged.
        Return Priority

    End Function

    ''' <summary>
    ''' The valid range is 1 to the container count. Example: with 3 contacts, 0 and 4 add an
    ''' InvalidPriorityIssue holding the value as text, while 1 to 3 remove any issue previously
    ''' keyed to this object.
    ''' </summary>
    Private Function ValidatePriority(ByVal Priority As Integer) As Boolean
        Dim emgergencyCtctsCol = CType(Container, CALNENIX.API.CustomerInfo.ICustomerCommunicationEmergencyContacts)
        If Priority > emgergencyCtctsCol.Count OrElse Priority < 1 Then
            ValidationIssues.Add(New InvalidPriorityIssue(Me, CStr(Priority)))
            Return False
        Else
            Dim xKey = InvalidPriorityIssue.GetKey(Me)
            If ValidationIssues.Contains(xKey) Then ValidationIssues.Remove(xKey)
            Return True
        End If
    End Function

End Class

End Namespace
