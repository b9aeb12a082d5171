' Maintains one relation between a parent product, reached as Parent or ParentObject, and a
' related product, holding its relation type, start date and expiration date. Setting
' RelatedProductId runs IsRelatedProductValid, which searches the Products collection, copies the
' found product's id, codes, short name and available date back onto the relation, and then lets
' SetStartDate default the start date. The date setters write a value, check it with
' IsStartDateValid or IsEndDateValid, and put the old value back if the check fails.
' IsRelatedProductValidated is shared state that is raised only while that write-back runs, so the
' setters it triggers accept values without starting another lookup. Validate runs the date checks
' first and then the related product and relation type checks, and each check records its outcome
' in ValidationIssues.
#Region " imports "

Imports CALNENIX.API.Generated.ProductInfo
Imports CALNENIX.API
Imports CALNENIX.Common
Imports CALNENIX.API.CustomAttributeExtension
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core.Validation
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations
Imports CALNENIX.API.CustomEnumeration

#End Region

Namespace ProductInfo
''' <summary>
''' A business object for one parent-to-related-product link, built on the generated ProductRelation
''' and overriding its properties to add lookups, defaults and date rules.
''' </summary>
<Serializable()>
Public Class ProductRelation
    Inherits Global.CALNENIX.API.Generated.ProductInfo.ProductRelation

    ''' <summary>
    ''' Backing field for ParentProduct; the getter reassigns it from Product on every read, so a
    ''' value stored by the setter lasts only until the next read.
    ''' </summary>
    Private _ParentProduct As String = ""
    ''' <summary>
    ''' Backing field for ProductCode; like _ParentProduct, it is recomputed from Product on every
    ''' read.
    ''' </summary>
    Private _ProductCode As String = ""

#Region " Constructors "

    ''' <summary>
    ''' Each constructor passes its arguments to the matching base constructor; this one lets the
    ''' Serializable object be rebuilt from a SerializationInfo.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub


#End Region

#Region "Start and Expiration Date"
    ''' <summary>
    ''' Picks the latest of three dates: the related product's available date, the parent's
    ''' available date and today's server date. Example: related available on the 5th, parent on the
    ''' 3rd, server date the 8th gives the 8th. It writes through MyBase.StartDate, so the range
    ''' checks in this class's StartDate setter are not run.
    ''' </summary>
    Private Sub SetStartDate()
        Dim dtMax As Date
        ' RelatedProductAvailableDate is filled only by a successful IsRelatedProductValid; after
        ' a failed or skipped lookup it is the empty Date, so the parent's date wins this
        ' comparison.
        If (RelatedProductAvailableDate > Me.Parent.AvailableDate.Date) Then
            dtMax = RelatedProductAvailableDate
        Else
            dtMax = Parent.AvailableDate.Date
        End If
        If dtMax < App.ServerDateTime.Date Then dtMax = App.ServerDateTime.Date
        MyBase.StartDate = dtMax
    End Sub
#End Region

#Region "Properties Overriden"

    'No Start Date in the UI but need to be set based on RelatedProductAvailableDate and Product available date varibale
    Public Overrides Property RelatedProductId As Long
        Get
            Return CType(Getter("RelatedProductId"), Long)
        End Get
        Set(ByVal value As Long)

            ' Changes are ignored unless the object is Modifiable, the id is positive and the id
            ' differs from the current one.
            If ObjectState <> CALNENIX.Enumerations.BusinessObjectState.Modifiable Then
                Exit Property
            End If

            If (value <= 0) Then
                Exit Property
            End If

            If value = MyBase.RelatedProductId Then Exit Property

            ' The old id is kept so it can be restored after a failed lookup and used below to
            ' find texts that belong to the old related product.
            Dim lOldValue As Long = MyBase.RelatedProductId
            Dim oProd As CALNENIX.API.ProductInfo.IProduct

            oProd = Nothing


            ' The new id is written before validation because IsRelatedProductValid searches by
            ' RelatedProductId.
            MyBase.RelatedProductId = value

            ' With validation skipped, the setter stops here, so the start date is not defaulted
            ' and the self-relation and text cleanup steps do not run.
            If SkipRelatedProductValidation Then
                Exit Property
            End If

            ' When IsRelatedProductValid is already writing its result back,
            ' IsRelatedProductValidated is True and no second lookup is made. Otherwise a failed
            ' lookup puts the old id back.
            If (Not (IsRelatedProductValidated) AndAlso Not (IsRelatedProductValid() = True)) Then
                MyBase.RelatedProductId = lOldValue
            End If

            ' Runs even after a failed lookup; it then uses the parent's available date or today.
            SetStartDate()

            ' The self-relation issue is asserted with a condition that is true when the id
            ' changed, is non-zero, and equals the ProductId of the parent product.
            InvalidRelationIssue.Assert(((lOldValue <> value) AndAlso (value <> 0) AndAlso (Not (Me.ParentObject Is Nothing))) AndAlso (DirectCast(Me.ParentObject, Global.CALNENIX.API.ProductInfo.IProduct).ProductId = Me.RelatedProductId), Me, "A product can not have a relation with self.")

            ' Only for a relation that has not been saved yet: when its related product changes,
            ' the parent's unsaved RELATED_PROD texts keyed to the old related id are removed
            ' through the parent product. Texts that are already saved stay in place.
            If Me.IsNewObjectFlag = True AndAlso lOldValue <> value AndAlso Not Me.ParentObject Is Nothing AndAlso TypeOf Me.ParentObject Is Global.CALNENIX.API.ProductInfo.IProduct Then

                oProd = CType(Me.ParentObject, CALNENIX.API.ProductInfo.IProduct)

                ''remove the new related product descriptions in the ProductTextList collection
                Dim criteria1 As New System.Collections.Specialized.ListDictionary()
                criteria1.Add("RelatedProductId", lOldValue)
                criteria1.Add("TextTypeCode", "RELATED_PROD")
                Dim oProductTextList() As IBusinessObject = oProd.TextList.FindAll(criteria1)

                If Not oProductTextList Is Nothing AndAlso oProductTextList.Length > 0 Then
                    Dim oProductText As IProductText
                    For Each oProductText In oProductTextList
                        If CType(oProductText, IBusinessObject).IsNewObjectFlag Then
                            oProd.RemoveProductTextForRelatedProducts(oProductText)
                        End If
                    Next
                End If

            End If

        End Set
    End Property


    Public Overrides Property StartDate As Date
        Get
            Return CType(Getter("StartDate"), Date)
        End Get
        Set(ByVal value As Date)

            ' we can only set the start date when the
            '  object is in edit mode
            If ObjectState = BusinessObjectState.Modifiable Then
                ' The current value is kept so an invalid date can be rolled back after
                ' IsStartDateValid runs against the new value.
                Dim dtOriginalVal As Date = MyBase.StartDate
                ' A start date is accepted only when it is later than Date.MinValue and both a
                ' related product and a relation type are already set; otherwise the value is
                ' dropped without a message.
                If value > Date.MinValue AndAlso _
                   RelatedProductId > 0 AndAlso RelationTypeCodeString.Length > 0 Then

                    ' The value has to be stored before IsStartDateValid runs, because that check
                    ' reads StartDate rather than taking the value as an argument.
                    Setter("StartDate", value)

                    If IsStartDateValid() = False Then
                        Setter("StartDate", dtOriginalVal)
                    End If
                End If
            Else

                'TIM-932: Solving datagrid schema issue
                NotifyPropertyChanged("StartDate")

            End If

        End Set
    End Property

    Public Overrides Property ExpirationDate As Date
        Get
            Return CType(Getter("ExpirationDate"), Date)
        End Get
        Set(ByVal value As Date)
            ' This setter does not check ObjectState. It needs a related product, a relation type
            ' and a start date that is set; in VB, comparing a Date with Nothing compares it with
            ' Date.MinValue.
            Dim dtOriginalVal As Date = MyBase.ExpirationDate
            If RelatedProductId > 0 AndAlso RelationTypeCodeString.Length > 0 AndAlso _
               StartDate <> Nothing Then
                ' Written first and then checked by IsEndDateValid, which reads ExpirationDate; on
                ' failure the previous value is written back.
                Setter("ExpirationDate", value)
                If IsEndDateValid() = False Then
                    Setter("ExpirationDate", dtOriginalVal)
                End If
            Else

                'TIM-932: Solving datagrid schema issue
                NotifyPropertyChanged("ExpirationDate")

            End If
        End Set
    End Property

    Public Overrides Property RelationTypeCode As ICode
        Get
            Return CType(Getter("RelationTypeCode"), ICode)
        End Get
        Set(ByVal value As ICode)

            ' Skips the write when the object is not Modifiable or the new code matches the
            ' current code string. A Nothing value passes this test and is written.
            If (ObjectState <> BusinessObjectState.Modifiable) OrElse (value IsNot Nothing AndAlso Utilities.StringsEqual(value.Code, MyBase.RelationTypeCodeString) = True) Then
                Exit Property
            End If

            Setter("RelationTypeCode", value)

        End Set
    End Property

    Public Overrides Property ParentProduct As String
        Get
            ' The value is always taken from the loaded Product, or is empty when there is none,
            ' so what the setter stored is not what the getter returns.
            If Product Is Nothing Then
                _ParentProduct = String.Empty
            Else
                _ParentProduct = Product.ParentProduct
            End If
            Return _ParentProduct
        End Get
        Set(ByVal value As String)

            ' A non-empty value set while Modifiable is stored only during the write-back or after
            ' a successful lookup. That lookup reads ParentProduct and ProductCode through their
            ' getters, so it searches with Product's values and not with the incoming one. Empty
            ' values, and any value set when the object is not Modifiable, are stored directly.
            If (value.Length > 0 AndAlso ObjectState = BusinessObjectState.Modifiable) Then
                If (IsRelatedProductValidated = True) Then
                    _ParentProduct = value
                ElseIf (IsRelatedProductValid()) Then
                    _ParentProduct = value
                End If
            Else
                _ParentProduct = value
            End If

        End Set
    End Property

    Public Overrides Property ProductCode As String
        Get
            If Product Is Nothing Then
                _ProductCode = String.Empty
            Else
                _ProductCode = Product.ProductCode
            End If
            Return _ProductCode
        End Get
        Set(ByVal value As String)

            ' Same gating as ParentProduct: non-empty values set while Modifiable need the
            ' write-back flag or a successful lookup.
            If (value.Length > 0 AndAlso ObjectState = BusinessObjectState.Modifiable) Then
                If (IsRelatedProductValidated = True) Then
                    _ProductCode = value
                ElseIf (IsRelatedProductValid() = True) Then
                    _ProductCode = value
                End If
            Else
                _ProductCode = value
            End If
        End Set
    End Property

    Public Overrides Property Description As String
        Get
            ' Shows the related product's short name; the base Description written by the setter
            ' is not read here.
            If Product Is Nothing Then
                Return ""
            Else
                Return (Product.ShortName)
            End If
        End Get
        Set(ByVal value As String)

            MyBase.Description = value
        End Set
    End Property


    Public Overrides Property ProductId As Long
        Get
            Return CType(Getter("ProductId"), Long)
        End Get
        Set(ByVal value As Long)

            ' Changing ProductId clears IsFilled on the Product child, and the invalid product
            ' issue is asserted with the condition that Product is Nothing afterwards, using the
            ' id as its text.
            If ObjectState <> BusinessObjectState.Modifiable Then
                Exit Property
            End If

            Setter("ProductId", value)
            ResetIsFilledForChildObject("Product")
            InvalidProductIssue.Assert(Me.Product Is Nothing, Me, CStr(value))


        End Set
    End Property

#End Region

#Region "IsActive()"
    Public Overrides ReadOnly Property IsActive As Boolean
        Get
            ' Active when today's server date falls within StartDate and ExpirationDate, both ends
            ' included. An empty expiration date leaves the end open.
            Return IsRelationshipCurrent(App.ServerDateTime.Date)
        End Get
    End Property
#End Region

#Region "TextDefinition()"
    ''' <summary>
    ''' Holds the last list built by TextDefinition; it is returned as it is when the parent is not
    ''' an IProduct.
    ''' </summary>
    Private _LocalTextListRelated As IProductTextList
    Public Overrides ReadOnly Property TextDefinition As IProductTextList
        Get

            If Not Me.ParentObject Is Nothing AndAlso TypeOf Me.ParentObject Is IProduct Then

                Dim oProd As IProduct = CType(Me.ParentObject, IProduct)
                Dim oText As IProductText

                ' The list is taken from GetCollection on each read and then filled from the
                ' parent's RelatedTextList with only the entries whose ProductTextId equals this
                ' relation's TextId, the id set by AddRelatedProductText.
                _LocalTextListRelated = CType(Me.GetCollection(CType(Global.CALNENIX.Enumerations.NamespaceEnum.ProductInfo, Global.System.Int32), "ProductTextList"), IProductTextList)

                For Each oText In oProd.RelatedTextList
                    If oText.ProductTextId = TextId Then
                        _LocalTextListRelated.Add(oText)
                    End If
                Next
            End If

            Return _LocalTextListRelated
        End Get
    End Property
#End Region

#Region " Related Product Validation "
    'define the start date from here
    Private Property RelatedProductAvailableDate As Date

    ''' <summary>
    ''' Looks up the related product and records the result in ValidationIssues, as a side effect of
    ''' reading the property. At the start it lowers the validated flag and clears the stored
    ''' available date, so a failed lookup leaves both empty. Skipped validation, or having no id
    ''' and no codes, counts as valid without a search.
    ''' </summary>
    Public Overrides ReadOnly Property IsRelatedProductValid() As Boolean
        Get
            Dim oColl As CALNENIX.API.ProductInfo.IProducts = CType(Me.GetCollectionReadOnly(CType(Global.CALNENIX.Enumerations.NamespaceEnum.ProductInfo, Global.System.Int32), "Products"), Global.CALNENIX.API.ProductInfo.IProducts)
            IsRelatedProductValidated = False
            'define the start date from here
            RelatedProductAvailableDate = Nothing
            If SkipRelatedProductValidation Then Return True

            If ParentProduct.Length = 0 AndAlso ProductCode.Length = 0 AndAlso RelatedProductId = 0 Then
                Return True
            End If

            ' The search key is chosen by what is known. An id wins; then the product code alone;
            ' then parent and code together. A parent with no code searches for the parent as its
            ' own code. Example: ParentProduct "ABC" and an empty ProductCode search
            ' ParentProduct=ABC and ProductCode=ABC.
            If RelatedProductId > 0 Then
                oColl.SearchObject.Parameters.Add("ProductId", RelatedProductId)
            ElseIf ParentProduct.Length = 0 AndAlso ProductCode.Length > 0 Then
                oColl.SearchObject.Parameters.Add("ProductCode", ProductCode)
            ElseIf ParentProduct.Length > 0 AndAlso ProductCode.Length > 0 Then
                oColl.SearchObject.Parameters.Add("ParentProduct", ParentProduct)
                oColl.SearchObject.Parameters.Add("ProductCode", ProductCode)
            ElseIf ParentProduct.Length > 0 AndAlso ProductCode.Length = 0 Then
                oColl.SearchObject.Parameters.Add("ParentProduct", ParentProduct)
                oColl.SearchObject.Parameters.Add("ProductCode", ParentProduct)
            End If
            ' Every search is limited to the current organization and organization unit, and to
            ' products with ValidFlag Y and status code A.
            oColl.SearchObject.Parameters.Add("OrganizationId", BusinessContext.OrgId)
            oColl.SearchObject.Parameters.Add("OrganizationUnitId", BusinessContext.OrgUnitId)
            oColl.SearchObject.Parameters.Add("ValidFlag", "Y")
            oColl.SearchObject.Parameters.Add("ProductStatusCode", "A")
            oColl.SearchObject.Search()
            oColl.SearchObject.FillTarget()

            Dim sKey As String = InvalidParentProductIssue.GetKey
            ' No match adds the invalid parent product issue and fails. A match removes any
            ' earlier issue under that key.
            If oColl.Count = 0 Then
                Me.ValidationIssues.Add(New InvalidParentProductIssue("Related Product"))
                Return False
            Else
                If Me.ValidationIssues.Contains(sKey) Then
                    Me.ValidationIssues.Remove(sKey)
                End If
            End If

            sKey = AmbigiousProductIssue.GetKey
            ' More than one match adds the ambiguous product issue, naming the first match's code,
            ' and fails. The lookup must find exactly one product to pass.
            If oColl.Count > 1 Then
                Me.ValidationIssues.Add(New AmbigiousProductIssue(oColl(0).ProductCode))
                Return False
            Else
                If Me.ValidationIssues.Contains(sKey) Then Me.ValidationIssues.Remove(sKey)
            End If

            sKey = InvalidParentProductIssue.GetKey
            ' For relation types other than PREREQ and PREREQ_OR, an expired related product
            ' fails. Example: an expiration on the 9th with a server date of the 10th adds the
            ' issue. The type code is upper-cased and trimmed before the test.
            If Not Utilities.StringInArr(RelationTypeCodeString.ToUpper().Trim, New String() {"PREREQ", "PREREQ_OR"}) AndAlso oColl.Item(0).ExpirationDate <> Nothing Then
                If oColl.Item(0).ExpirationDate < App.ServerDateTime.Date() Then
                    Me.ValidationIssues.Add(New InvalidParentProductIssue("Related Product"))
                    Return False
                End If
            End If
            If Me.ValidationIssues.Contains(sKey) Then Me.ValidationIssues.Remove(sKey)


            ' The flag is raised before the write-back because these assignments re-enter the
            ' RelatedProductId, ParentProduct and ProductCode setters. The flag makes those
            ' setters store the values without starting another lookup. It is lowered again before
            ' the getter returns.
            IsRelatedProductValidated = True
            RelatedProductId = oColl(0).ProductId
            ResetIsFilledForChildObject("Product")
            ParentProduct = oColl(0).ParentProduct
            ProductCode = oColl(0).ProductCode
            Description = oColl(0).ShortName
            ' Saved for SetStartDate, which the re-entered RelatedProductId setter has already run
            ' before this line.
            RelatedProductAvailableDate = oColl(0).AvailableDate.Date
            IsRelatedProductValidated = False
            Return True

        End Get
    End Property

    ''' <summary>
    ''' Clears IsFilled on the named child object, if it exists, after a value it depends on has
    ''' changed.
    ''' </summary>
    Private Sub ResetIsFilledForChildObject(ByVal ChildObjectName As String)
        If Me.Children(ChildObjectName) IsNot Nothing Then
            Me.Children(ChildObjectName).IsFilled = False
        End If
    End Sub

    ''' <summary>
    ''' Raised only during the write-back in IsRelatedProductValid, and read by the
    ''' RelatedProductId, ParentProduct and ProductCode setters.
    ''' </summary>
    Public Overrides Property IsRelatedProductValidated As Boolean


#End Region

#Region " Relation Type / Relation Validation "
    ''' <summary>
    ''' Checks two rules. The SUB_PRINT_DIGITAL rule runs only when validation is not skipped and
    ''' both the parent and the related product are loaded. The PREREQ/PREREQ_OR clash rule runs
    ''' only when a start date is set.
    ''' </summary>
    Public Overrides ReadOnly Property IsRelationTypeValid() As Boolean
        Get
            Dim sOppositeCode As String = ""
            Dim sKey As String = ""
            Dim Msg As String = String.Empty
            ' The print-digital issue is asserted with False before any check, and asserted again
            ' below with whether a message was produced.
            InvalidPrintDigitalRelationshipIssue.Assert(False, Me, "")
            ' The SUB_PRINT_DIGITAL checks run in order and keep the first message. Both products
            ' must be in the SUB subsystem and share the same parent product. One must be print
            ' and the other digital. There must be no second active relation of this type, and the
            ' related product must not already have one.
            If SkipRelatedProductValidation = False AndAlso Utilities.StringsEqual(RelationTypeCodeString, "SUB_PRINT_DIGITAL") AndAlso Not Parent Is Nothing AndAlso Not Product Is Nothing Then
                If Not Utilities.StringsEqual(Parent.SubsystemString, "SUB") Then
                    Msg = "Print Digital Relationship can be set only for a subscription product."
                ElseIf Not Utilities.StringsEqual(Product.SubsystemString, "SUB") Then
                    Msg = "The related product for Print Digital relationship can only be a subscription product "
                ElseIf Not Utilities.StringsEqual(Parent.ParentProduct, Product.ParentProduct) Then
                    Msg = "Invalid relationship - For  Print Digital relationship type parent product  and related  parent product should be the same. "
                ElseIf (Parent.SubscriptionProduct.PrintEditionFlag AndAlso Product.SubscriptionProduct.PrintEditionFlag) OrElse (Parent.SubscriptionProduct.DigitalEditionFlag AndAlso Product.SubscriptionProduct.DigitalEditionFlag) Then
                    Msg = "Invalid relationship - One product has to be a Digital Edition and another should be a Print Edition. You cannot have a relationship with both products as Print edition or Digital edition. "
                Else
                    If (Parent.Relations.Count > 1) AndAlso IsMultipleSubPrintDigitalRelationships() Then
                        Msg = "Multiple Print Digital relationship cannot be set up, only one active relationship is allowed."
                    ElseIf IsLinkedProductAlreadyRelatedToAnotherProduct() Then
                        Msg = "The product you have selected cannot be used for this SUB_PRINT_DIGITAL relationship. The selected product is already has a SUB_PRINT_DIGITAL relation with another product."
                    End If
                End If
                InvalidPrintDigitalRelationshipIssue.Assert(Msg.Length > 0, Me, Msg)
            End If
            ' Only the start-date clash rule depends on StartDate, so an unset start date ends the
            ' check as valid.
            If StartDate = Nothing Then Return True

            ' PREREQ and PREREQ_OR are each other's opposite; any other type leaves sOppositeCode
            ' empty.
            If Utilities.StringsEqual(RelationTypeCodeString, "PREREQ") = True Then
                sOppositeCode = "PREREQ_OR"
            End If
            If Utilities.StringsEqual(RelationTypeCodeString, "PREREQ_OR") = True Then
                sOppositeCode = "PREREQ"
            End If
            sKey = InvalidProductRelationSetupIssue.GetKey(Me)
            ' A clash is another live relation of the opposite type, for the same related product,
            ' that starts on or before this start and has no expiration or expires after it.
            ' Example: this PREREQ starts on the 10th; a PREREQ_OR starting on the 5th and
            ' expiring on the 20th clashes, one expiring on the 10th does not.
            For Each Relation As CALNENIX.API.ProductInfo.IProductRelation In Parent.Relations
                If Relation.ObjectState <> BusinessObjectState.Deleted AndAlso _
                   Not Utilities.StringsEqual(Relation.UniqueKey, UniqueKey) AndAlso _
                   Utilities.StringsEqual(Relation.RelationTypeCodeString, sOppositeCode) AndAlso _
                   RelatedProductId = Relation.RelatedProductId AndAlso _
                   StartDate >= Relation.StartDate Then
                    If Relation.ExpirationDate = Nothing OrElse Relation.ExpirationDate > StartDate Then
                        ValidationIssues.Add(New InvalidProductRelationSetupIssue(Me))
                        ' If the stored issue under this key has already been responded to, it is
                        ' removed, but the getter still returns False.
                        If ValidationIssues.Contains(sKey) AndAlso ValidationIssues.Item(sKey).Responded = True Then
                            ValidationIssues.Remove(sKey)
                        End If
                        Return False
                    End If
                End If
            Next
            If ValidationIssues.Contains(sKey) Then
                ValidationIssues.Remove(sKey)
            End If
            Return True
        End Get
    End Property
    Private Function IsLinkedProductAlreadyRelatedToAnotherProduct() As Boolean
        Dim IsProductRelated As Boolean = False
        Dim oRelation As IProductRelation = Nothing
        ' True when the related product itself has any relation of type SUB_PRINT_DIGITAL,
        ' whatever its dates or target.
        If Utilities.StringsEqual(RelationTypeCodeString, "SUB_PRINT_DIGITAL") AndAlso Product Is Nothing = False AndAlso Product.Relations.Count > 0 Then
            Dim Result As Object() = Product.Relations.FindAll("RelationTypeCode", "SUB_PRINT_DIGITAL")
            If Result.Length > 0 Then
                IsProductRelated = True
            End If
        End If
        Return IsProductRelated
    End Function
    Private Function IsMultipleSubPrintDigitalRelationships() As Boolean
        Dim AlreadySelected As String = String.Empty
        Dim IsMutlipleActiveRelationship As Boolean = False
        Dim relation As IProductRelation
        ' Among the parent's SUB_PRINT_DIGITAL relations, the first entry only seeds
        ' AlreadySelected, and its dates are not checked. Any later entry that has no expiration
        ' date or expires on or after today makes the result True. Example: [expired A, active B]
        ' gives True; [active A, expired B] gives False.
        Dim result As Object() = Parent.Relations.FindAll("RelationTypeCode", "SUB_PRINT_DIGITAL")
        If result.Length > 1 Then
            For temp As Integer = 0 To result.Length - 1
                relation = CType(result(temp), IProductRelation)
                If AlreadySelected.Length > 0 Then
                    If (relation.ExpirationDate = Nothing OrElse relation.ExpirationDate >= ServerDateTime.Date) Then
                        IsMutlipleActiveRelationship = True
                        Exit For
                    Else
                        AlreadySelected = relation.ProductCode
                    End If
                End If
                If AlreadySelected.Length = 0 Then AlreadySelected = relation.ProductCode
            Next
        End If
        Return IsMutlipleActiveRelationship
    End Function
#End Region

#Region " Start Date / End Date Validation "
    Public Overrides ReadOnly Property IsStartDateValid() As Boolean
        Get
            Dim blnFail As Boolean
            ' Without a loaded Product no date rule can be checked, so a dependency issue is added
            ' and the check fails. Otherwise that issue is removed.
            If Product Is Nothing Then
                ValidationIssues.Add(New DependencyIssue("Product", "Product Relation", Me))
                Return False
            End If
            Dim sKey As String = DependencyIssue.GetKey(Me)
            If ValidationIssues.Contains(sKey) Then
                ValidationIssues.Remove(sKey)
            End If

            'Start date should be earlier than expiration date
            blnFail = False
            ' The rules run in order and stop at the first failure. Each Assert gets the flag
            ' whether it is true or false.
            If ExpirationDate <> Nothing AndAlso StartDate > ExpirationDate Then blnFail = True
            InvalidDateIssue.Assert(blnFail, Me, Global.CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.InvalidDateissueType.StartDateGTExpirationDate)
            If blnFail Then Return False

            'Start date should not be earlier than the prouct available date
            blnFail = False
            ' An unset start date, which is Date.MinValue, usually fails here as earlier than the
            ' product's available date, before the InvalidStartDate test below is reached.
            If StartDate < Product.AvailableDate Then blnFail = True
            InvalidDateIssue.Assert(blnFail, Me, InvalidDateissueType.OTBAvailableDate)
            If blnFail Then Return False

            'Start date should not be earlier than the parent product available date
            blnFail = False
            If StartDate < Parent.AvailableDate Then blnFail = True
            InvalidDateIssue.Assert(blnFail, Me, Global.CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.InvalidDateissueType.StartDatePRAvailableDate)
            If blnFail Then Return False

            'Start Date should be a valid date
            blnFail = False
            If StartDate = Nothing Then blnFail = True
            InvalidDateIssue.Assert(blnFail, Me, Global.CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.InvalidDateissueType.InvalidStartDate)
            If blnFail Then Return False

            'get the overlaping relationships and check the contraints
            For Each Relation As CALNENIX.API.ProductInfo.IProductRelation In Parent.Relations

                'get the status of that relationship and make sure the end dates
                'do not cross between parent and the existing relationship
                If Relation.ObjectState <> BusinessObjectState.Deleted AndAlso _
                    Not Utilities.StringsEqual(Relation.UniqueKey, Me.UniqueKey) AndAlso _
                    Relation.RelatedProductId = Me.RelatedProductId AndAlso _
                    Utilities.StringsEqual(Relation.RelationTypeCodeString, Me.RelationTypeCodeString) Then

                    blnFail = False
                    'If there is a product relationship with no end date and another one with same relation type and another maybe with and date then we have an issue
                    If Relation.ExpirationDate = Nothing Then blnFail = True
                    InvalidDateIssue.Assert(blnFail, Me, Global.CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.InvalidDateissueType.OverlappedDates)
                    If blnFail Then Return False

                    blnFail = False
                    ' Another relation of the same kind that starts later and has an end date
                    ' counts as crossed when this relation has no end date or ends on or after that start.
                    If Relation.StartDate > StartDate AndAlso Relation.ExpirationDate <> Nothing AndAlso (ExpirationDate = Nothing OrElse ExpirationDate >= Relation.StartDate) Then blnFail = True
                    InvalidDateIssue.Assert(blnFail, Me, Global.CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.InvalidDateissueType.StartEndDatesCrossed)
                    If blnFail Then Return False
                End If
            Next

            Return True
        End Get
    End Property


    Public Overrides ReadOnly Property IsEndDateValid() As Boolean
        Get
            Dim blnFail As Boolean
            ' Same Product dependency handling as IsStartDateValid.
            If Product Is Nothing Then
                ValidationIssues.Add(New DependencyIssue("Product", "Product Relation", Me))
                Return False
            End If
            Dim sKey As String = DependencyIssue.GetKey(Me)
            If ValidationIssues.Contains(sKey) Then
                ValidationIssues.Remove(sKey)
            End If

            'End date should not be earlier than the start date
            blnFail = False
            ' Comparing with Nothing means Date.MinValue, so the start-after-end rule applies only
            ' when an expiration date is set.
            If ExpirationDate > Nothing AndAlso StartDate > ExpirationDate Then blnFail = True
            InvalidDateIssue.Assert(blnFail, Me, Global.CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.InvalidDateissueType.StartDateGTExpirationDate)

            If blnFail Then Return False

            'get the overlaping relationships and check the contraints
            For Each Relation As CALNENIX.API.ProductInfo.IProductRelation In Parent.Relations

                'get the status of that relationship and make sure the end dates
                'do not cross between parent and the existing relationship
                If Relation.ObjectState <> BusinessObjectState.Deleted AndAlso _
                    Not Utilities.StringsEqual(Relation.UniqueKey, Me.UniqueKey) AndAlso _
                    Relation.RelatedProductId = Me.RelatedProductId AndAlso _
                    Utilities.StringsEqual(Relation.RelationTypeCodeString, Me.RelationTypeCodeString) Then

                    blnFail = False
                    'If there is a product relationship with no end date and another one with same relation type and another maybe with and date then we have an issue
                    If Relation.ExpirationDate = Nothing OrElse Relation.ExpirationDate > ExpirationDate Then blnFail = True
                    InvalidDateIssue.Assert(blnFail, Me, Global.CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.InvalidDateissueType.OverlappedDates)
                    If blnFail Then Return False

                End If
            Next


            Return True
        End Get
    End Property

#End Region

#Region " AddRelatedProductText "
    Public Overrides Function AddRelatedProductText(ByVal RelatedText As String) As IProductText
        Dim oText As IProductText
        ' The new text is always created with type PRODUCT_DESCR and 0 as the third argument to
        ' CreateText.
        Const sTextType As String = "PRODUCT_DESCR"

        Dim oPTextList As Global.CALNENIX.API.ProductInfo.IProductTextList = CType(Me.GetCollection(CType(Global.CALNENIX.Enumerations.NamespaceEnum.ProductInfo, Global.System.Int32), "ProductTextList"), Global.CALNENIX.API.ProductInfo.IProductTextList)
        Dim sTypeCode As String = sTextType

        oText = oPTextList.CreateText(RelatedText, sTypeCode, 0)
        ' Storing the new text's id in TextId is what links it to this relation; TextDefinition
        ' filters the parent's related texts by this id. The TextDefinition child is then marked
        ' unfilled.
        TextId = oText.ProductTextId
        ResetIsFilledForChildObject("TextDefinition")
        Return oText

    End Function
#End Region

#Region "Utilities"
    ''' <summary>
    ''' Used by IsActive; Functions.IsNullDate makes an empty expiration date count as open-ended.
    ''' </summary>
    Private Function IsRelationshipCurrent(ByVal ReferenceDate As Date) As Boolean

        'The reference date must be inside of the start/end dates
        If ReferenceDate >= StartDate Then
            If ReferenceDate <= ExpirationDate OrElse Functions.IsNullDate(ExpirationDate) Then
                Return True
            End If
        End If

        Return False

    End Function

#End Region

#Region "Validate()"

    ''' <summary>
    ''' Runs base validation first, then this class's checks. Their Boolean results are not used,
    ''' because each check records its outcome in ValidationIssues.
    ''' </summary>
    Public Overrides Sub Validate()
        MyBase.Validate()

        'Dates
        ValidateStartAndEndDates()

        'Related product and relationship type
        ValidateRelatedProductAndRelationshipType()

    End Sub

    'Dates
    Private Sub ValidateStartAndEndDates()
        Dim success = IsStartDateValid()
        ' The end date is checked only when the start date passes, so at most one date problem is
        ' reported per run.
        If success = True Then success = IsEndDateValid()
    End Sub

    'Related product and relationship type
    Private Sub ValidateRelatedProductAndRelationshipType()
        ' Both checks always run. The relation type check runs after the lookup, which may have
        ' just refreshed the related product fields.
        Dim success = IsRelatedProductValid()
        success = IsRelationTypeValid()
    End Sub

#End Region

End Class
End Namespace
