' A product linked to a call submission type has its product code, parent product and subsystem
' copied from the product info whenever ProductId is set, and these fields are kept read-only.
' SetProductFields unlocks the three fields around that copy and relocks them afterwards. After a
' fill, ProductId itself is locked once an ABS_SUBMISSION of the same organization, unit, call and
' submission type links to this product. New links get the next priority sequence, and validation
' accepts only active products in the MTG, SUB or INV subsystems.
Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Common

Namespace AbstractInfo
	<Serializable>
	Public Class AbstractCallSubmissionTypeProductLink
		Inherits CALNENIX.API.Generated.AbstractInfo.AbstractCallSubmissionTypeProductLink

#Region "Constructors"

		Public Sub New()

		End Sub

		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container)
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

#End Region


        Public Overrides Property ProductId() As Long
            Get
                Return MyBase.ProductId
            End Get
            Set(ByVal value As Long)
                MyBase.ProductId = value
                ' The copied fields are normally read-only, so they are unlocked for these writes
                ' and relocked on the last step.
                SetProductFields(False)
                If ProductInfo IsNot Nothing Then
                    MyBase.ProductCode = ProductInfo.ProductCode
                    MyBase.ParentProduct = ProductInfo.ParentProduct
                    MyBase.Subsystem = ProductInfo.SubsystemString
                Else
                    MyBase.ProductCode = ""
                    MyBase.ParentProduct = ""
                    MyBase.Subsystem = ""
                End If
                ' Only products in the SUB subsystem are marked to copy to a new call submission
                ' type. Example: a product with subsystem SUB sets the flag to True, and one with
                ' MTG sets it to False.
                CopyToNewCallSubmissionTypeFlag = (ProductInfo IsNot Nothing AndAlso Utilities.StringsEqual(ProductInfo.SubsystemString, "SUB"))
                SetProductFields(True)
            End Set
        End Property

        Public Overrides Property AutoDefaultToSubmissionFlag() As Boolean
            Get
                Return MyBase.AutoDefaultToSubmissionFlag
            End Get
            Set(ByVal value As Boolean)
                MyBase.AutoDefaultToSubmissionFlag = value
            End Set
        End Property

		Protected Overrides Sub BuildRow()
			MyBase.BuildRow()
            ' Lock the copied product fields from the moment the row exists.
            SetProductFields(True)
		End Sub

        Public Overrides Sub SetDefaults()
            MyBase.SetDefaults()
            ' This repeats the SUB-subsystem rule from the ProductId setter, since defaults may be
            ' applied without that setter running.
            CopyToNewCallSubmissionTypeFlag = (ProductInfo IsNot Nothing AndAlso Utilities.StringsEqual(ProductInfo.SubsystemString, "SUB"))
            PrioritySequence = GetNextPrioritySequence()
        End Sub

        Public Overrides Sub OnFillComplete()
            DisableNotifyPropertyChange = True
            MyBase.OnFillComplete()
            ' The product can no longer be changed once any submission of this call and submission
            ' type links to it.
            Me.ReadOnly("ProductId") = IsSubmissionProductExist()
            SetProductFields(True)
            DisableNotifyPropertyChange = False
        End Sub

		Public Overrides Sub Validate()
			MyBase.Validate()
            ' The issue fires when the product is missing, its status is not A, or its subsystem
            ' is outside MTG, SUB and INV.
            InvalidProductIssue.Assert(Not (ProductInfo IsNot Nothing AndAlso Utilities.StringsEqual(ProductInfo.ProductStatusCodeString, "A") AndAlso Utilities.StringInArr(ProductInfo.SubsystemString, {"MTG", "SUB", "INV"})), Me)
		End Sub

        Private Sub SetProductFields(ByVal oReadOnly As Boolean)
            Me.ReadOnly("ProductCode") = oReadOnly
            Me.ReadOnly("ParentProduct") = oReadOnly
            Me.ReadOnly("Subsystem") = oReadOnly
        End Sub

        Private Function IsSubmissionProductExist() As Boolean
            ' Check if Product is exist in submission product table.
            Dim ParentWhereClauseRecord As New Hashtable
            Dim ChildWhereClauseRecord As New Hashtable
            ParentWhereClauseRecord.Add("ORG_ID", OrganizationId)
            ParentWhereClauseRecord.Add("ORG_UNIT_ID", OrganizationUnitId)
            ParentWhereClauseRecord.Add("ABS_CALL_CODE", AbstractCallCode)
            ParentWhereClauseRecord.Add("SUBMISSION_TYPE_CODE", SubmissionTypeCode)
            ChildWhereClauseRecord.Add("PRODUCT_ID", ProductId)
            ' ABS_SUBMISSION_ID is the single column joining ABS_SUBMISSION parent rows to
            ' ABS_SUBMISSION_PRODUCT_LINK child rows.
            Dim LinkColumns(0) As String
            LinkColumns(0) = "ABS_SUBMISSION_ID"
            Return AbstractCommon.IsRelatedRecordExists("ABS_SUBMISSION", "ABS_SUBMISSION_PRODUCT_LINK", LinkColumns, ParentWhereClauseRecord, ChildWhereClauseRecord)
        End Function

        ''' <summary>
        ''' Orders by PrioritySequence descending. With more than one item and another object on
        ''' top, the result is that top value plus one. Example: 3, 1 and 0 give 4. Otherwise it
        ''' returns 1.
        ''' </summary>
        Private Function GetNextPrioritySequence() As Integer
            Dim objAbstractCallSubmissionTypeProductLinks As List(Of Core.IBusinessObject) = Container.GetSortedList("PrioritySequence", System.ComponentModel.ListSortDirection.Descending)
            If (objAbstractCallSubmissionTypeProductLinks IsNot Nothing AndAlso objAbstractCallSubmissionTypeProductLinks.Count > 1) AndAlso Not (Utilities.StringsEqual(objAbstractCallSubmissionTypeProductLinks(0).UniqueKey, UniqueKey)) Then
                Return DirectCast(objAbstractCallSubmissionTypeProductLinks(0), IAbstractCallSubmissionTypeProductLink).PrioritySequence + 1
            Else
                Return 1
            End If
        End Function
	End Class
End Namespace
