Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Enumerations.PS
Imports CALNENIX.Enumerations.Codes.OM
Imports CALNENIX.API.Generated.PersonaSecurityInfo
Imports CALNENIX.Common

Namespace ProductInfo
    ''' <summary>
    ''' iProductAccounts Object
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Class ProductAccounts
        Inherits CALNENIX.API.Generated.ProductInfo.ProductAccounts

#Region "Constructors"
        ''' <summary>
        ''' Serialization Constructor
        ''' </summary>
        ''' <param name="info"></param>
        ''' <param name="context"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Create (New...)
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Find -- All
        ''' </summary>
        ''' <param name="OrgId"></param>
        ''' <param name="OrgUnitId"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' New for creating, destroying, and adding new objects to the collection
        ''' </summary>
        ''' <param name="Name">Name</param>
        ''' <param name="ParentObject">Parent Object</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal Name As String, ByVal ParentObject As API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
            ' Runs after the base constructor so Schema and ParentObject exist. It limits the
            ' revenue-recognition codes to the parent product's subsystem.
            Me.SetSubSystemForRevenueRecognitionMethod()
        End Sub

#End Region

#Region "Methods..."

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As API.Core.IBusinessObject)
            ' The base insert runs first so Count already includes the new item. DefaultBeginDate
            ' treats Count = 1 as the first account.
            MyBase.InsertItem(index, item)
            ' Only new objects get a default begin date. Rows loaded from the database keep their
            ' own dates.
            If (item.IsNewObjectFlag) Then
                Dim oProductAccount As API.ProductInfo.IProductAccount = DirectCast(item, API.ProductInfo.IProductAccount)

                oProductAccount.EffectiveBeginDate = Me.DefaultBeginDate
            End If
        End Sub	'InsertItem

        ''' <summary>
        ''' Gets the product account as on a given reference date.
        ''' </summary>
        ''' <param name="ReferenceDate"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function GetProductAccountForDate(ReferenceDate As Date) As API.ProductInfo.IProductAccount
            Dim oFoundProductAccount As API.ProductInfo.IProductAccount = Nothing

            ' The ascending sort and a loop without an exit make the last match win: the latest
            ' account starting on or before the date. A null end date counts as open. Returns
            ' Nothing when no account covers the date. The sort also reorders this collection.
            Me.Sort("EffectiveBeginDate", System.ComponentModel.ListSortDirection.Ascending)
            For Each oProductAccount As API.ProductInfo.IProductAccount In Me
                If oProductAccount.EffectiveBeginDate <= ReferenceDate Then
                    If oProductAccount.SourceRow.IsNull("EFFECTIVE_END_DATE") OrElse oProductAccount.EffectiveEndDate >= ReferenceDate Then
                        oFoundProductAccount = oProductAccount
                    End If
                End If
            Next

            Return oFoundProductAccount
        End Function

        Protected Overrides Function Validate() As Boolean

			' End dates are re-chained before base validation, so the base rules see the adjusted
			' ranges.
			Me.UpdateEndDates()

			Return MyBase.Validate()
        End Function

		Protected Overrides Sub RemoveItem(ByVal index As Integer)
			' Accounts that have orders stay in the collection without any issue raised. After a
			' removal, the remaining end dates are re-chained.
			If Not Me(index).IsOrderExistsForAccount Then
				MyBase.RemoveItem(index)
				Me.UpdateEndDates()
			End If
		End Sub
#End Region

#Region "Private Methods..."

		Private Sub SetSubSystemForRevenueRecognitionMethod()
			If TypeOf Me.ParentObject Is API.ProductInfo.IProduct Then
				DirectCast(Me.Schema("RevenueRecogMethodCode"), CodePropertyInfo).Parameters("Subsystem").Value = DirectCast(Me.ParentObject, API.ProductInfo.IProduct).SubsystemString
			End If

		End Sub
		''' <summary>
		''' Default Begin date for account to be added
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Private ReadOnly Property DefaultBeginDate() As Date
			Get
				Dim ReturnProductStartDate As Date = Date.MinValue

				' Count = 1 means the only account is the one just inserted, so it starts at the
				' product's available date.
				If Me.Count = 1 Then
					'If there are no Existing ProductAccount then Default Begin Date Should be Product's Available Date
					If Not Me.ParentObject Is Nothing Then
						If TypeOf Me.ParentObject Is API.ProductInfo.IProduct Then
							Dim oProduct As API.ProductInfo.IProduct = DirectCast(Me.ParentObject, API.ProductInfo.IProduct)
							ReturnProductStartDate = oProduct.AvailableDate

						End If
					End If
				Else
					'get the end date of the last account
					Dim index As Integer
					' Takes the latest end date over all accounts and adds one day. For example, a
					' latest end of 30 June gives a begin of 1 July. Open (MinValue) end dates
					' never win this comparison.
					For index = 0 To Me.Count - 1
						If Me(index).EffectiveEndDate > ReturnProductStartDate Then
							ReturnProductStartDate = Me(index).EffectiveEndDate
						End If
					Next
					If ReturnProductStartDate <> Date.MinValue Then
						ReturnProductStartDate = ReturnProductStartDate.AddDays(1)
					End If
				End If

				' Falls back to today's server date when no product date or closed end date was
				' found.
				If ReturnProductStartDate = Date.MinValue Then
					'901856 - Error when adding ProductAccount end date that is prior to current account's begin date 
                    ReturnProductStartDate = Global.App.ServerDateTime.Date
                End If
                Return ReturnProductStartDate
            End Get

        End Property

		''' <summary>
		''' Update the end dates
		''' </summary>
		''' <remarks></remarks>
		Private Sub UpdateEndDates()
            Dim oProductAccount As CALNENIX.API.ProductInfo.IProductAccount
            Dim iIndex As Integer
            Dim dtEndDate As Date
            ' Does nothing unless the dataset has pending changes.
            If Me.Dataset.HasChanges Then
                'update the end dates in reverse iteration...
                Dim oList As Generic.List(Of CALNENIX.API.Core.IBusinessObject) = Me.GetSortedList("EffectiveBeginDate", ComponentModel.ListSortDirection.Descending)

                ' Walks from the latest begin date to the earliest. The latest account stays open,
                ' and each earlier one ends the day before the next one begins. For example,
                ' begins of 1 Jan, 1 Apr and 1 Jul give 1 Jul open, 1 Apr ending 30 Jun, and 1 Jan
                ' ending 31 Mar.
                If Not oList Is Nothing AndAlso oList.Count > 0 Then
					For Each oProductAccount In oList
						'Change to enable the EndDate Setting which By Default is Readonly:Using Visual Basic.
						With oProductAccount
							If iIndex = 0 Then
                                'clear the end date
                                .Schema("EffectiveEndDate").IsReadOnly.OnUpdate = False
                                .Schema("EffectiveEndDate").IsReadOnly.OnInsert = False
								' Reset to open; the branch below sets it again when a
								' later-starting account exists.
								.EffectiveEndDate = Date.MinValue
								.Schema("EffectiveEndDate").IsReadOnly.OnUpdate = True
								.Schema("EffectiveEndDate").IsReadOnly.OnInsert = True
							End If
							' dtEndDate holds the begin date of the account handled just before,
							' which starts later. It is MinValue on the first pass, so the latest
							' account keeps no end date.
							If dtEndDate <> Date.MinValue Then
                                ' EffectiveEndDate is read-only by default. The flags are lifted
                                ' only around this assignment and set back right after.
                                .Schema("EffectiveEndDate").IsReadOnly.OnUpdate = False
                                .Schema("EffectiveEndDate").IsReadOnly.OnInsert = False
                                .EffectiveEndDate = DateAdd(DateInterval.Day, -1, dtEndDate)
								.Schema("EffectiveEndDate").IsReadOnly.OnUpdate = True
								.Schema("EffectiveEndDate").IsReadOnly.OnInsert = True
								dtEndDate = .EffectiveBeginDate
							Else
								dtEndDate = .EffectiveBeginDate
							End If
						End With
					Next	'For...
				End If	'If Not oList...
            End If	'If Me.Dataset.HasChanges

        End Sub	'UpdateEndDates

#End Region


    End Class 'ProductAccounts
End Namespace
