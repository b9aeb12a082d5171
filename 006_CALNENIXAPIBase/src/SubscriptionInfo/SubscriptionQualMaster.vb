' Extends the generated subscription qualification master. Choosing a product takes the required
' flags and product-derived fields from that product and clears the answers already given.
' Choosing an audit agency code filters the code lookups of the master and of its details. The
' product-derived fields stay read-only and are unlocked only briefly while the code writes them.
' UpdateForAllPublications walks the container's sorted masters that share this agency code and
' copies this master's answers into entries of other products, adding a new master where a product
' needs one.
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Common
Imports CALNENIX.API.Core.Validation
Namespace SubscriptionInfo
    <Serializable()> _
    Public Class SubscriptionQualMaster
        Inherits CALNENIX.API.Generated.SubscriptionInfo.SubscriptionQualMaster
        ''' <summary>
        ''' True only while CopyQualificationInfo is running its two property loops.
        ''' </summary>
        Private _IsBeingCopied As Boolean
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal _
            context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, _
            ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        Public Overrides Property ProductId() As Long
            Get
                Return MyBase.ProductId
            End Get
            Set(ByVal value As Long)
                ' The value is always stored; the rest runs only for a positive id whose product
                ' info has a subscription product.
                MyBase.ProductId = value
                If ProductId > 0 AndAlso Not Me.ProductInfo Is Nothing AndAlso Not Me.ProductInfo.SubscriptionProduct Is Nothing Then
                    Me.Required("IndustryCode") = Me.ProductInfo.SubscriptionProduct.IndustryFlag
                    Me.Required("JobTitleCode") = Me.ProductInfo.SubscriptionProduct.JobTitleFlag
                    Me.Required("JobFunctionCode") = Me.ProductInfo.SubscriptionProduct.JobFunctionFlag
                    Me.Required("CompanySizeCode") = Me.ProductInfo.SubscriptionProduct.CompanySizeFlag
                    Me.Required("SicCode") = Me.ProductInfo.SubscriptionProduct.SicCodeFlag

                    ' The product-derived fields are unlocked only for these writes and locked
                    ' again straight after. Assigning AuditAgencyCode here also runs its
                    ' overridden setter, which re-checks the code and re-filters the lookups.
                    Me.SetReadOnly(False)
                    Me.AuditAgencyCode = Me.ProductInfo.SubscriptionProduct.AuditAgencyCode
                    Me.ParentProduct = Me.ProductInfo.ParentProduct
                    Me.ProductCode = Me.ProductInfo.ProductCode
                    Me.OrganizationId = Me.ProductInfo.OrganizationId
                    Me.OrganizationUnitId = Me.ProductInfo.OrganizationUnitId
                    Me.SetReadOnly(True)

                    ' Answers left from an earlier product are cleared through each ICode's Code
                    ' member, so property setters such as the one that clears the method code
                    ' column do not run.
                    Me.QualificationSourceCode.Code = ""
                    Me.QualificationSourceCode.Code = ""
                    Me.QualificationMethodCode.Code = ""
                    Me.IndustryCode.Code = ""
                    Me.CompanySizeCode.Code = ""
                    Me.SicCode.Code = ""
                    Me.JobFunctionCode.Code = ""
                    Me.JobTitleCode.Code = ""
                    Me.ResponderName = ""
                    Me.PersonalInfo = ""
                End If
            End Set
        End Property
        Public Overrides Sub OnFillComplete()
            Call MyBase.OnFillComplete()
            ' A loaded row gets the same required flags that the ProductId setter would set, and
            ' then its lookup filters.
            If Not Me.ProductInfo Is Nothing AndAlso Not Me.ProductInfo.SubscriptionProduct Is Nothing Then
                Me.Required("IndustryCode") = Me.ProductInfo.SubscriptionProduct.IndustryFlag
                Me.Required("JobTitleCode") = Me.ProductInfo.SubscriptionProduct.JobTitleFlag
                Me.Required("JobFunctionCode") = Me.ProductInfo.SubscriptionProduct.JobFunctionFlag
                Me.Required("CompanySizeCode") = Me.ProductInfo.SubscriptionProduct.CompanySizeFlag
                Me.Required("SicCode") = Me.ProductInfo.SubscriptionProduct.SicCodeFlag
            End If
            SetSubscriptionQualMasterTypeCode()
        End Sub

        Public Overrides Property AuditAgencyCode() As Core.ICode
            Get
                Return MyBase.AuditAgencyCode
            End Get
            Set(ByVal value As Core.ICode)
                MyBase.AuditAgencyCode = value

                'To check if Non Auidilable publication then dont allow to enter supplemental data in SubscriptionQualMaster
                InvalidAgencyCodeIssue.Assert(String.IsNullOrEmpty(MyBase.AuditAgencyCodeString),
                                                  Me,
                                                  "Inavlid Audit Agency Code. Please check if the publication is auditable.")
                ' The details re-filter first, then the master's own seven code lookups; both read
                ' the new agency code string.
                ResetSubscriptionQualDetailTypeCodes()
                SetSubscriptionQualMasterTypeCode()
            End Set
        End Property

        Public Overrides Property QualificationSourceCode() As Core.ICode
            Get
                Return MyBase.QualificationSourceCode
            End Get
            Set(ByVal value As Core.ICode)
                ' When the source code string changes, the method code column is emptied directly
                ' on the row, since the method code depends on the source.
                Dim oldValue As String = MyBase.QualificationSourceCodeString
                MyBase.QualificationSourceCode = value
                If Not Utilities.StringsEqual(oldValue, MyBase.QualificationSourceCodeString) Then
                    Me.SourceRow("QUALIFICATION_METHOD_CODE") = DBNull.Value
                End If
            End Set
        End Property

        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            ' A new master is dated with the server's current date, with the time removed, and
            ' starts with its product-derived fields locked.
            QualificationDate = [Global].App.ServerDateTime.Date
            SetReadOnly(True)
            SetSubscriptionQualMasterTypeCode()
        End Sub

        Public Overrides Sub SetSubscriptionQualMasterTypeCode()
            Dim strAuditAgencyCode As String
            ' An empty agency code leaves the existing OPTION_1 values as they are; otherwise all
            ' seven lookups are filtered by this code.
            If Not String.IsNullOrEmpty(AuditAgencyCodeString) Then
                strAuditAgencyCode = String.Empty
                strAuditAgencyCode = AuditAgencyCodeString
                CType(Schema.Item("SicCode"), CodePropertyInfo).Parameters("OPTION_1").Value = strAuditAgencyCode
                CType(Schema.Item("IndustryCode"), CodePropertyInfo).Parameters("OPTION_1").Value = strAuditAgencyCode
                CType(Schema.Item("CompanySizeCode"), CodePropertyInfo).Parameters("OPTION_1").Value = strAuditAgencyCode
                CType(Schema.Item("JobFunctionCode"), CodePropertyInfo).Parameters("OPTION_1").Value = strAuditAgencyCode
                CType(Schema.Item("QualificationSourceCode"), CodePropertyInfo).Parameters("OPTION_1").Value = strAuditAgencyCode
                CType(Schema.Item("QualificationMethodCode"), CodePropertyInfo).Parameters("OPTION_1").Value = strAuditAgencyCode
                CType(Schema.Item("JobTitleCode"), CodePropertyInfo).Parameters("OPTION_1").Value = strAuditAgencyCode
            End If
        End Sub

        ''' <summary>
        ''' Spreads this master's answers to other products under the same audit agency code.
        ''' Entries are visited in GetSortedQualificationData order, and each run of one product ID
        ''' forms a group. blnIsCopied tells whether the current group has already received a copy,
        ''' and the previous ID, date and entry remember the entry just passed.
        ''' </summary>
        Public Overrides Sub UpdateForAllPublications()
            Dim blnIsCopied As Boolean = False
            Dim lngCurrentProductID As Long
            Dim lngPreviousProductID As Long
            Dim dtCurrentQualificationDate As Date
            Dim dtPreviousQualificationDate As Date
            Dim objPreviousEntry As IBusinessObject = Nothing
            Dim arrSortedList As List(Of IBusinessObject) = CType(Container, ISubscriptionQualMasters).GetSortedQualificationData()
            ' Example, with this master on product 10 dated D, and sorted entries A(20,D0),
            ' B(20,D0), this master, C(30,D). A and B get nothing, because their date differs from
            ' D. On reaching this master, group 20 has ended uncopied, so a new product-20 master
            ' is added and B is written. C starts a new group dated D, so it is written by the
            ' first-entry rule and again by the same-date check.
            For intCount As Integer = 0 To arrSortedList.Count - 1
                ' Entries with another agency code are skipped entirely and leave the tracking
                ' variables unchanged.
                If AuditAgencyCodeString = CType(arrSortedList(intCount), ISubscriptionQualMaster).AuditAgencyCodeString Then
                    lngCurrentProductID = CType(arrSortedList(intCount), ISubscriptionQualMaster).ProductId
                    dtCurrentQualificationDate = CType(arrSortedList(intCount), ISubscriptionQualMaster).QualificationDate
                    ' Work happens only on a change of group, or while the current group still has
                    ' no copy.
                    If blnIsCopied = False OrElse Not lngPreviousProductID = lngCurrentProductID Then
                        If Not lngPreviousProductID = lngCurrentProductID Then
                            ' A group that ended without a copy gets a new master, unless its ID
                            ' is 0 (the state before any entry) or this master's own product.
                            If Not blnIsCopied AndAlso Not lngPreviousProductID = 0 AndAlso Not lngPreviousProductID = ProductId Then
                                InsertQualificationData(lngPreviousProductID)
                                ' The copy also goes into the last entry seen of the group
                                ' that ended.
                                UpdateQualificationData(objPreviousEntry)
                                blnIsCopied = True
                            End If
                            ' Entering another product's group resets the flag. Its first entry is
                            ' written only when its date equals this master's qualification date.
                            If Not lngCurrentProductID = ProductId Then
                                blnIsCopied = False
                                If dtCurrentQualificationDate = QualificationDate Then
                                    UpdateQualificationData(arrSortedList(intCount))
                                    blnIsCopied = True
                                End If
                            End If
                        ElseIf Not lngCurrentProductID = ProductId AndAlso dtCurrentQualificationDate = QualificationDate Then
                            ' Within an uncopied group of another product, the first entry that
                            ' has this master's date receives the copy.
                            UpdateQualificationData(arrSortedList(intCount))
                            blnIsCopied = True
                        End If
                    End If
                    ' While the flag is set, an entry whose date equals the previous entry's date
                    ' is also written, so a run of same-dated entries all receive the answers.
                    If blnIsCopied AndAlso dtPreviousQualificationDate = dtCurrentQualificationDate Then
                        UpdateQualificationData(arrSortedList(intCount))
                    End If
                    ' This master's own product group is never a copy target, so the flag is
                    ' cleared there.
                    If lngCurrentProductID = ProductId Then
                        If blnIsCopied Then blnIsCopied = False
                    End If
                    ' These values are kept for the next matching entry: for the group-change
                    ' test, the same-date test and the extra target of an insert.
                    lngPreviousProductID = lngCurrentProductID
                    dtPreviousQualificationDate = dtCurrentQualificationDate
                    objPreviousEntry = arrSortedList(intCount)
                End If
            Next
            ' The last group has no later entry to trigger its insert, so it is handled here. If
            ' it ended uncopied and is not this master's product, a new master is added for it and
            ' its last entry is written.
            If Not blnIsCopied AndAlso Not lngCurrentProductID = ProductId Then
                InsertQualificationData(lngCurrentProductID)
                UpdateQualificationData(objPreviousEntry)
                blnIsCopied = True
            End If
        End Sub

        ''' <summary>
        ''' Names the product-identity fields that a copy must leave alone; any other name falls
        ''' through and returns the Boolean default, False.
        ''' </summary>
        Private Function PropertiesToSkip(ByVal propertyName As String) As Boolean
            If Utilities.StringInArr(propertyName, New String() {"ProductId", "AuditAgencyCode", "ParentProduct", "ProductCode", "OrganizationId", "OrganizationUnitId"}) Then
                Return True
            End If
        End Function

        ''' <summary>
        ''' Sets the read-only flag of the five product-derived fields together; the ProductId
        ''' setter unlocks them only around its own writes.
        ''' </summary>
        Private Sub SetReadOnly(ByVal blnValue As Boolean)
            Me.[ReadOnly]("AuditAgencyCode") = blnValue
            Me.[ReadOnly]("ParentProduct") = blnValue
            Me.[ReadOnly]("ProductCode") = blnValue
            Me.[ReadOnly]("OrganizationId") = blnValue
            Me.[ReadOnly]("OrganizationUnitId") = blnValue
        End Sub

        Private Sub UpdateQualificationData(ByVal subscriptionQualMaster As ISubscriptionQualMaster)
            CopyQualificationInfo(subscriptionQualMaster)
        End Sub

        ''' <summary>
        ''' The product ID is set before the copy, and ProductId is among the skipped properties, so
        ''' the new entry keeps its own product.
        ''' </summary>
        Private Sub InsertQualificationData(ByVal productID As Long)
            Dim subQualMaster As ISubscriptionQualMaster
            subQualMaster = CType(Container.AddNew(), ISubscriptionQualMaster)
            subQualMaster.ProductId = productID
            CopyQualificationInfo(subQualMaster)
        End Sub

        ''' <summary>
        ''' Copies every value property and code property in this master's schema, except the
        ''' skipped ones, using the CopyPropertyOnly flag. Each target property is unlocked for its
        ''' write. Its read-only flag is then set to the schema's OnUpdate setting, not to the state
        ''' the target had before. After both loops, SetReadOnlyAll runs over the whole container.
        ''' </summary>
        Private Sub CopyQualificationInfo(ByVal subscriptionQualMaster As ISubscriptionQualMaster)
            _IsBeingCopied = True
            Dim blnReadOnly As Boolean
            With Schema
                For intCount = 0 To .ValueProperties.Count - 1
                    If Not PropertiesToSkip(.ValueProperties(intCount).Name) Then
                        blnReadOnly = .ValueProperties(intCount).IsReadOnly.OnUpdate
                        CType(subscriptionQualMaster, IBusinessObject).[ReadOnly](.ValueProperties(intCount).Name) = False
                        CType(subscriptionQualMaster, IBusinessObject).SetPropertyValue(.ValueProperties(intCount),
                        Me.GetPropertyValue(.ValueProperties(intCount).Name), Enumerations.ValuePropogationFlags.CopyPropertyOnly)
                        CType(subscriptionQualMaster, IBusinessObject).[ReadOnly](.ValueProperties(intCount).Name) = blnReadOnly
                    End If
                Next

                For intCount = 0 To .CodeProperties.Count - 1
                    If Not PropertiesToSkip(.CodeProperties(intCount).Name) Then
                        blnReadOnly = .CodeProperties(intCount).IsReadOnly.OnUpdate
                        CType(subscriptionQualMaster, IBusinessObject).[ReadOnly](.CodeProperties(intCount).Name) = False
                        CType(subscriptionQualMaster, IBusinessObject).SetPropertyValue(.CodeProperties(intCount),
                       Me.GetPropertyValue(.CodeProperties(intCount).Name), Enumerations.ValuePropogationFlags.CopyPropertyOnly)
                        CType(subscriptionQualMaster, IBusinessObject).[ReadOnly](.CodeProperties(intCount).Name) = blnReadOnly
                    End If
                Next


            End With
            _IsBeingCopied = False
            CType(Container, ISubscriptionQualMasters).SetReadOnlyAll()
        End Sub

        ''' <summary>
        ''' Each detail re-applies its own lookup filter, so the details follow a change of agency
        ''' code.
        ''' </summary>
        Private Sub ResetSubscriptionQualDetailTypeCodes()
            Dim objQualDetail As ISubscriptionQualDetail
            If Not Details Is Nothing Then
                For Each objQualDetail In Details
                    objQualDetail.SetSubscriptionQualDetailTypeCode()
                Next
            End If
        End Sub

    End Class
End Namespace
