' Adds ordering, single-choice flags and delete checks to a rate structure held in an
' IRateStructures collection. Sort numbers run from 1 to the collection count. Setting SortOrder
' becomes a call to MoveSortOrderUp or MoveSortOrderDown, which shift the neighbours between the
' old and new positions and then store the new number. Setting DefaultStructureFlag or
' MemberPriceFlag to True clears that flag on the other items. Each write to another item is
' wrapped in that item's PreventRecursion flag, so its setter stores the value without starting
' another cascade.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Common
Imports CALNENIX.Common.Formats

Namespace ProductInfo
<Serializable()> _
Public Class RateStructure
	Inherits Generated.ProductInfo.RateStructure


#Region " Initialization "
	<DebuggerNonUserCode()> _
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
	End Sub

	<DebuggerNonUserCode()> _
	Public Sub New()
		MyBase.New()
	End Sub

	<DebuggerNonUserCode()> _
	Public Sub New(ByVal Container As IBusinessObjectCollection)
		MyBase.New(Container)
	End Sub

	<DebuggerNonUserCode()> _
	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
		MyBase.New(Container, Row)
	End Sub

	<DebuggerNonUserCode()> _
	Public Sub New(ByVal Schema As ISchema)
		MyBase.New(Schema)
	End Sub
#End Region

#Region " Business Methods "

	''' <summary>
	''' A new row takes the current organization and unit and the last sort position. It becomes the
	''' default structure only when the collection holds exactly one item.
	''' </summary>
	Protected Overrides Sub BuildRow()
		MyBase.BuildRow()
		OrganizationId = BusinessContext.OrgId
		OrganizationUnitId = BusinessContext.OrgUnitId
    SortOrder = GetSortOrder()
    DefaultStructureFlag = False
		' Setting True through the property also runs ResetDefaultStructureFlag, which finds no
		' other item to clear in a one-item collection.
		If CType(Container, API.ProductInfo.IRateStructures).Count = 1 Then DefaultStructureFlag = True
	End Sub

	''' <summary>
	''' With the default of -1 the target is the next position. When the item is already last the
	''' target stays -1, so ValidateSortNumber rejects it and records an InvalidSortNumberIssue.
	''' Example: with five items, moving 2 to 4 turns neighbours 3 and 4 into 2 and 3, then this
	''' item becomes 4.
	''' </summary>
	Public Overrides Sub MoveSortOrderDown(Optional ByVal ChangeSortNumber As Int32 = -1)
		Dim ChangeSortNumberOld As Integer = Me.SortOrder
		Dim oCollection As API.ProductInfo.IRateStructures = DirectCast(Me.Container, API.ProductInfo.IRateStructures)
		If ChangeSortNumber = -1 AndAlso Me.SortOrder <> oCollection.Count Then ChangeSortNumber = SortOrder + 1
		If Not ValidateSortNumber(ChangeSortNumber) Then Return
		' Set Sort for other records in collection
		Dim oItem As API.ProductInfo.IRateStructure
		Dim i As Integer
		For i = 0 To oCollection.Count - 1
			oItem = oCollection(i)
			' With PreventRecursion set, a neighbour's SortOrder setter writes the value directly
			' instead of starting its own move.
			oItem.PreventRecursion = True  'Preventing recursion (caused by calling Sortorder setter).
			If Not StringsEqual(UniqueKey, oItem.UniqueKey) Then
				If oItem.SortOrder > ChangeSortNumberOld AndAlso oItem.SortOrder <= ChangeSortNumber Then
					oItem.SortOrder = oItem.SortOrder - 1
				End If
			End If
			oItem.PreventRecursion = False  'Preventing recursion (caused by calling Sortorder setter).
		Next
		' Writing through MyBase skips this class's SortOrder setter, so the move does not call
		' itself again; a one-item collection is pinned to 1.
		If oCollection.Count = 1 Then
			MyBase.SortOrder = 1
		Else
			MyBase.SortOrder = ChangeSortNumber
		End If
	End Sub

	''' <summary>
	''' Mirrors MoveSortOrderDown: -1 means the previous position, and a first item keeps -1 and
	''' fails validation. Example: moving 4 to 2 turns neighbours 2 and 3 into 3 and 4, then this
	''' item becomes 2.
	''' </summary>
	Public Overrides Sub MoveSortOrderUp(Optional ByVal ChangeSortNumber As Int32 = -1)
		Dim ChangeSortNumberOld As Integer = Me.SortOrder
		If ChangeSortNumber = -1 AndAlso Me.SortOrder <> 1 Then ChangeSortNumber = SortOrder - 1
		If Not ValidateSortNumber(ChangeSortNumber) Then Return
		' Set Sort for other records in collection
		Dim oCollection As API.ProductInfo.IRateStructures = DirectCast(Me.Container, API.ProductInfo.IRateStructures)
		Dim oItem As API.ProductInfo.IRateStructure
		Dim i As Integer
		For i = 0 To oCollection.Count - 1
			oItem = oCollection(i)
			oItem.PreventRecursion = True  'Preventing recursion (caused by calling Sortorder setter).
			If Not StringsEqual(UniqueKey, oItem.UniqueKey) Then
				If oItem.SortOrder < ChangeSortNumberOld AndAlso oItem.SortOrder >= ChangeSortNumber Then
					oItem.SortOrder = oItem.SortOrder + 1
				End If
			End If
			oItem.PreventRecursion = False  'Preventing recursion (caused by calling Sortorder setter).
		Next
		If oCollection.Count = 1 Then
			MyBase.SortOrder = 1
		Else
			MyBase.SortOrder = ChangeSortNumber
		End If
  End Sub
#End Region

#Region " Properties "
	Public Overrides Property DefaultStructureFlag() As Boolean
		Get
			Return CBool(Getter("DefaultStructureFlag"))
		End Get
		Set(ByVal Value As Boolean)
			Setter("DefaultStructureFlag", Value)
			' The reset is skipped while another item's reset is writing this flag.
			If Not PreventRecursion AndAlso DefaultStructureFlag = True Then ResetDefaultStructureFlag()
		End Set
	End Property

	''' <summary>
	''' Outside a reset, a smaller value moves the item up, a larger one moves it down, and an equal
	''' one changes nothing. While PreventRecursion is set the value is written raw, which is how
	''' the move methods renumber neighbours.
	''' </summary>
	Public Overrides Property SortOrder() As Int32
		Get
			Return CInt(Getter("SortOrder"))
		End Get
		Set(ByVal Value As Int32)
			If PreventRecursion = False Then
				If MyBase.SortOrder > Value Then
					MoveSortOrderUp(Value)
				ElseIf MyBase.SortOrder < Value Then
					MoveSortOrderDown(Value)
		End If
			Else
				Setter("SortOrder", Value)
			End If
		End Set
	End Property

	Public Overrides Property MemberPriceFlag() As Boolean
		Get
			Return CBool(Getter("MemberPriceFlag"))
		End Get
		Set(ByVal Value As Boolean)
			Setter("MemberPriceFlag", Value)
			If PreventRecursion = False AndAlso MemberPriceFlag = True Then ResetMemberPriceFlag()
		End Set
	End Property

	''' <summary>
	''' Turning this on is kept only if some item in the collection, this one included, has
	''' MemberPriceFlag set. Otherwise the value reverts to False and a MemberPriceFlagNotSetIssue
	''' is recorded.
	''' </summary>
	Public Overrides Property CanPurchaseMemberProductsFlag() As Boolean
		Get
			Return CBool(Getter("CanPurchaseMemberProductsFlag"))
		End Get
		Set(ByVal Value As Boolean)
			Setter("CanPurchaseMemberProductsFlag", Value)
			If PreventRecursion = False AndAlso CanPurchaseMemberProductsFlag = True Then
				If Not IsMemberPriceFlagAvailable() Then Setter("CanPurchaseMemberProductsFlag", False)
			End If
		End Set
	End Property

	''' <summary>
	''' An empty code, an org unit with no products, or a failed procedure call all count as not
	''' used here.
	''' </summary>
	Public Overrides ReadOnly Property CanDeleteStructure() As Boolean
		Get
			If IsRateStructureUsed(RateStructure) Then Return False
			Return True
		End Get
	End Property
	''' <summary>
	''' When default rates exist, any rate with products blocks deletion, and each check updates
	''' that rate's own issue. When there are none, the base answer is combined with
	''' CanDeleteStructure and passed to CanNotDeleteRateStructureIssue.Assert.
	''' </summary>
	Public Overrides ReadOnly Property CanDelete() As Boolean
		Get
			Dim IsDelete As Boolean = MyBase.CanDelete
			Dim DelerateStrecture As RateStructureDefaultRate
			If DefaultRates.Count > 0 Then
				For Each DelerateStrecture In DefaultRates
					If DelerateStrecture.IsProductExistsForRate Then
						Return False
					End If
				Next
			Else
				If Not CanDeleteStructure Then IsDelete = False
				CanNotDeleteRateStructureIssue.Assert(IsDelete = False, Me)
			End If
			Return IsDelete
		End Get
	End Property
	Public Overrides ReadOnly Property IsObjectNew() As Boolean
		Get
			If Me.ObjectState = Enumerations.BusinessObjectState.Added Then
				Return True
			Else
				Return False
			End If
		End Get
	End Property
	''' <summary>
	''' Calls CheckForRateStructure_SP with the code as input_rate and an in-out check starting at
	''' 0. The structure counts as used when the second column of the first row of the first
	''' returned table is above 0.
	''' </summary>
	Private Function IsRateStructureUsed(ByVal rateStructure As String) As Boolean
		Dim RateStructureused As New Boolean
    RateStructureused = False
    If rateStructure = "" OrElse ProductsExistForOrgUnit() = False Then Return False
		Dim stp As New CALNENIX.SqlObjects.StoredProcedureRequest("CheckForRateStructure_SP")
		With stp.InvocationParameters
			.Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("input_rate", rateStructure, System.Data.ParameterDirection.Input))
			.Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("check", 0, System.Data.ParameterDirection.InputOutput))
		End With

		Dim qr As CALNENIX.SqlObjects.IQueryResult = Global.App.Execute(New CALNENIX.SqlObjects.QueryRequest(stp, Nothing))

		' A failed call puts its messages, one per line, into a StoredProcedureExecutionError on
		' this object and reports the structure as unused.
		If qr.Success = False Then
			Dim Errors As New System.Text.StringBuilder
			For i As Int32 = 0 To qr.ValidationMessages.Count - 1
				Errors.Append(qr.ValidationMessages(i))
				Errors.Append(Environment.NewLine)
			Next
			ValidationIssues.Add(New StoredProcedureExecutionError("CheckForRateStructure_SP", Errors.ToString))
   Return False
		End If

		If qr.DataSet.Tables(0).Rows(0).Item(1) > 0 Then
			RateStructureused = True
		Else
			RateStructureused = False
		End If
		Return RateStructureused
	End Function

	Private Function ProductsExistForOrgUnit() As Boolean
		Dim criteria As New Hashtable
		criteria.Add("ORG_ID", OrganizationId)
		criteria.Add("ORG_UNIT_ID", OrganizationUnitId)
		Return FundRaisingInfo.FundRaisingCommon.IsRecordExist("PRODUCT", criteria, Nothing)
	End Function

	''' <summary>
	''' A child name with no collection is ignored.
	''' </summary>
	Private Sub RefreshChildObject(ByVal ChildObjectName As String)
		If Me.Children(ChildObjectName) IsNot Nothing Then
			Me.Children(ChildObjectName).IsFilled = False
		End If
	End Sub

	''' <summary>
	''' Sorts the container by SortOrder and returns its count as the new number, so a count of 3
	''' gives 3. An empty container gives 1.
	''' </summary>
	Private Function GetSortOrder() As Integer
    If CType(Container, API.ProductInfo.IRateStructures).Count > 0 Then
      Container.Sort("SortOrder", System.ComponentModel.ListSortDirection.Ascending)
      Return CType(Container, API.ProductInfo.IRateStructures).Count
		Else
			Return 1
		End If
	End Function

	''' <summary>
	''' Accepts 1 through the collection count. A rejected number adds an InvalidSortNumberIssue,
	''' and an accepted one removes any earlier one, so the issue reflects the latest attempt.
	''' </summary>
	Private Function ValidateSortNumber(ByVal SortNumber As Integer) As Boolean
		Dim Collection As API.ProductInfo.IRateStructures = DirectCast(Container, API.ProductInfo.IRateStructures)
		If SortNumber > Collection.Count OrElse SortNumber < 1 Then
			ValidationIssues.Add(New InvalidSortNumberIssue(Me, SortNumber))
			Return False
		Else
			Dim Key As String = InvalidSortNumberIssue.GetKey(Me)
			If ValidationIssues.Contains(Key) Then ValidationIssues.Remove(Key)
			Return True
		End If
	End Function

	''' <summary>
	''' PreventRecursion is set on every item, this one included, around the check, so the items
	''' being cleared do not run their own reset.
	''' </summary>
	Private Sub ResetMemberPriceFlag()
		Dim DefaultItem As API.ProductInfo.IRateStructure
		Dim Collection As API.ProductInfo.IRateStructures = DirectCast(Container, API.ProductInfo.IRateStructures)
		Dim i As Integer
		For i = 0 To Collection.Count - 1
			DefaultItem = Collection(i)
			DefaultItem.PreventRecursion = True ' Stopping a recursion.
			If UniqueKey <> DefaultItem.UniqueKey Then
				If DefaultItem.MemberPriceFlag = True Then
					DefaultItem.MemberPriceFlag = False
				End If
			End If
			DefaultItem.PreventRecursion = False
		Next
	End Sub

	Private Sub ResetDefaultStructureFlag()
		Dim DefaultItem As API.ProductInfo.IRateStructure
		Dim Collection As API.ProductInfo.IRateStructures = DirectCast(Container, API.ProductInfo.IRateStructures)
		Dim i As Integer
		For i = 0 To Collection.Count - 1
			DefaultItem = Collection(i)
			If UniqueKey <> DefaultItem.UniqueKey Then
				If DefaultItem.DefaultStructureFlag = True Then
					DefaultItem.PreventRecursion = True ' Stopping a recursion.
					DefaultItem.DefaultStructureFlag = False
					DefaultItem.PreventRecursion = False
				End If
			End If
		Next

	End Sub

	''' <summary>
	''' Returns on the first item with MemberPriceFlag set, clearing any MemberPriceFlagNotSetIssue.
	''' If none is found it adds that issue and returns False.
	''' </summary>
	Private Function IsMemberPriceFlagAvailable() As Boolean
		Dim DefaultItem As API.ProductInfo.IRateStructure
		Dim Collection As API.ProductInfo.IRateStructures = DirectCast(Container, API.ProductInfo.IRateStructures)
		Dim i As Integer
		For i = 0 To Collection.Count - 1
			DefaultItem = Collection(i)
			If DefaultItem.MemberPriceFlag = True Then
				Dim Key As String = MemberPriceFlagNotSetIssue.GetKey(Me)
				If ValidationIssues.Contains(Key) Then ValidationIssues.Remove(Key)
				Return True
			End If
		Next
		ValidationIssues.Add(New MemberPriceFlagNotSetIssue(Me))
		Return False
	End Function

#End Region

#Region " Methods "
  ''' <summary>
  ''' Per-instance flag read by the SortOrder and flag setters; other items set it before writing
  ''' here and clear it afterwards.
  ''' </summary>
  Public Overrides Property PreventRecursion() As Boolean
    Get
      Return _PreventRecursion
    End Get
    Set(ByVal Value As Boolean)
      _PreventRecursion = Value
    End Set
  End Property

  Private _PreventRecursion As Boolean

#End Region

End Class
End Namespace
