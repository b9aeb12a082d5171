' Extends the generated meeting room cost collection so that each cost's effective end date is
' derived rather than entered. Validate first calls UpdateEffectiveEndDate, which takes the list
' from SortCollection and groups rows by facility, room and configuration. It walks each group
' from the latest begin date back, ending each earlier cost the day before the next later one
' begins. Only then does base validation run, so it checks the derived dates.
Namespace MeetingInfo
  <Serializable()> _
Public Class MeetingRoomCosts
  Inherits CALNENIX.API.Generated.MeetingInfo.MeetingRoomCosts

#Region "Constructors"
        ''' <summary>
        ''' Deserialization constructor 
        ''' </summary>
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

#Region "AutoUpdate End Date"

        ''' <summary>
        ''' In each group the latest cost gets Date.MinValue as its end date, and each earlier cost
        ''' ends one day before the next later begin. Example: begin dates on day 20 and day 1 give
        ''' the day-20 row MinValue and the day-1 row day 19.
        ''' </summary>
        Private Sub UpdateEffectiveEndDate()
            Dim dEffectiveEndDate As Date = Date.MinValue
            Dim oMeetingRoomCost As CALNENIX.API.MeetingInfo.IMeetingRoomCost
            Dim iMeetingRoomCosts As List(Of CALNENIX.API.Core.IBusinessObject)
            Dim key As String = String.Empty
            Dim prevKey As String = String.Empty

            iMeetingRoomCosts = SortCollection()

            For i = 0 To iMeetingRoomCosts.Count - 1
                oMeetingRoomCost = iMeetingRoomCosts.Item(i)
                If Not oMeetingRoomCost Is Nothing Then
                    With oMeetingRoomCost
                        ' Deleted rows are skipped and leave the chain unchanged, since neither
                        ' the key nor the carried date is updated for them.
                        If .SourceRow.RowState <> DataRowState.Deleted Then

                            'Reset for new room
                            key = .FacilityMasterCustomer & "," & .FacilitySubCustomer.ToString & ","
                            ' Commas separate the four parts so that adjacent values cannot run
                            ' together into the same key.
                            key &= .FacilityRoomId & "," & .ConfigurationCodeString

                            If Not CALNENIX.Common.Utilities.StringsEqual(key, prevKey) Then
                                prevKey = key
                                dEffectiveEndDate = Date.MinValue
                            End If

                            ' EffectiveEndDate is read-only in the schema, so it is unlocked just
                            ' for this assignment and locked again afterwards.
                            CType(.Schema, CALNENIX.API.Core.IPropertyInfoList).Item("EffectiveEndDate").IsReadOnly.OnInsert = False
                            CType(.Schema, CALNENIX.API.Core.IPropertyInfoList).Item("EffectiveEndDate").IsReadOnly.OnUpdate = False

                            If dEffectiveEndDate = Date.MinValue Or dEffectiveEndDate = Date.MinValue Then
                                .EffectiveEndDate = Date.MinValue
                            Else
                                .EffectiveEndDate = DateAdd(DateInterval.Day, -1, dEffectiveEndDate)
                            End If

                            CType(.Schema, CALNENIX.API.Core.IPropertyInfoList).Item("EffectiveEndDate").IsReadOnly.OnInsert = True
                            CType(.Schema, CALNENIX.API.Core.IPropertyInfoList).Item("EffectiveEndDate").IsReadOnly.OnUpdate = True

                            ' This begin date is carried to the next, earlier row in the same
                            ' group.
                            dEffectiveEndDate = .EffectiveBeginDate

                        End If
                    End With
                End If
            Next


        End Sub

        ''' <summary>
        ''' The first four keys must match the grouping key in UpdateEffectiveEndDate. Begin date
        ''' must stay last so each group is walked from its latest date back.
        ''' </summary>
        Private Function SortCollection() As List(Of CALNENIX.API.Core.IBusinessObject)
            ' VB array bounds are inclusive, so (4) holds five entries, indexes 0 to 4.
            Dim sortInfo(4) As ISortPropertyInfo
            sortInfo(0) = New SortPropertyInfo("FacilityMasterCustomer", CALNENIX.Enumerations.SortDirection.Ascending)
            sortInfo(1) = New SortPropertyInfo("FacilitySubCustomer", CALNENIX.Enumerations.SortDirection.Ascending)
            sortInfo(2) = New SortPropertyInfo("FacilityRoomId", CALNENIX.Enumerations.SortDirection.Ascending)
            sortInfo(3) = New SortPropertyInfo("ConfigurationCode", CALNENIX.Enumerations.SortDirection.Ascending)
            sortInfo(4) = New SortPropertyInfo("EffectiveBeginDate", CALNENIX.Enumerations.SortDirection.Descending)
            Return Me.GetSortedList(sortInfo)
        End Function

        Protected Overrides Function Validate() As Boolean
            UpdateEffectiveEndDate()
            Return MyBase.Validate()
        End Function
#End Region


    End Class

End Namespace
