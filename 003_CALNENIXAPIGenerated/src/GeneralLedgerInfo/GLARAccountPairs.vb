' Defines a bindable, serializable list of GL AR account pairs, each pairing an AR account with a
' prepayment account for one organization, org unit and subsystem. InitializeClass names the list
' and resolves its concrete list and item types from their interfaces. InitializeSchema then
' builds the table mapping and reads _ListInterface, so it relies on that earlier step having run.
' The Fill overload sets the inherited filter to the five key properties before loading. Items are
' read by index through Item, added with Add or AddNew, built with CreateNew and dropped with
' Remove, while the shared PropertyDescriptors hands binding metadata over to the item type.
Imports CALNENIX.API.Core
Imports CALNENIX.Shared
Imports CALNENIX.Shared.Constants

Namespace GeneralLedgerInfo

    ''' <summary>
    ''' A collection of GLARAccountPair objects.
    ''' </summary>
    ''' <remarks>
    ''' The GLARAccountPairs collection is an indexed collection of type GLARAccountPair. 
    ''' The default collection property is Item (also the Indexer), which provides indexed access to the objects
    ''' in the collection starting at index 0.
    ''' </remarks>
    <Serializable()>
    <System.ComponentModel.ListBindable(True)>
    <System.ComponentModel.Description("A collection of GLARAccountPair objects.")>
    <System.ComponentModel.Bindable(True)>
    Public Class GLARAccountPairs
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.GeneralLedgerInfo.IGLARAccountPairs

#Region " Constructor(s) "
        ''' <summary>
        ''' Parameterless constructor; the base sets up the list, and the name and types come later
        ''' from InitializeClass.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Scopes the list to one organization and org unit by passing both IDs straight to the
        ''' base constructor.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, _
                       ByVal OrgUnitId As String)
            MyBase.new(OrgID, OrgUnitID)
        End Sub

        ''' <summary>
        ''' Builds the list as a named child of another business object, so it can act as a list
        ''' property of that parent.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <exclude/>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                          ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Deserialization constructor required by the Serializable attribute; .NET
            ' serialization calls it to rebuild the list from the stored SerializationInfo.
            MyBase.new(info, context)
        End Sub
#End Region

#Region " InitializeClass "
        ''' <summary>
        ''' Sets up identity and type information that InitializeSchema and the item accessors
        ''' depend on.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Keeps a name already given through the named constructor and only falls back to the
            ' default when none was set.
            If Name.Length = 0 Then
                Name = "GLARAccountPairs"
            End If
            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.GeneralLedgerInfo
            _ListInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLARAccountPairs)
            ' The concrete list type is looked up from the interface at run time rather than
            ' referenced directly, so App decides which class implements it.
            _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLARAccountPair)
            ' The item type resolved here is the one later creations of new items are expected to
            ' produce, matching the IGLARAccountPair casts below.
            _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
        End Sub
#End Region

#Region " Item "

        ''' <exclude/>
        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.GeneralLedgerInfo.IGLARAccountPair Implements CALNENIX.API.GeneralLedgerInfo.IGLARAccountPairs.Item
            Get
                ' Out-of-range indexes return Nothing instead of throwing; with two items, both
                ' index 2 and index -1 give Nothing, so callers must check the result.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.GeneralLedgerInfo.IGLARAccountPair)
                Else
                    Return Nothing
                End If
            End Get
        End Property

#End Region
        ''' <summary>
        ''' Loads the records that match all five key properties (key positions 1 to 5), so callers
        ''' pass the full key of the pairs they want.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal Subsystem As String, ByVal ARAccount As String, ByVal PPLAccount As String)
            ' Clears criteria left from any earlier fill so they do not narrow this query.
            Me.Filter.Reset()
            Me.Filter.Add("OrganizationId", OrganizationId)
            Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Me.Filter.Add("ARAccount", ARAccount)
            Me.Filter.Add("PPLAccount", PPLAccount)
            Me.Filter.Add("Subsystem", Subsystem)
            ' The inherited parameterless Fill is called only after every criterion is in place,
            ' so it runs with exactly these five.
            Me.Fill()
        End Sub

#Region " Add / Remove Methods "
        ''' <summary>
        ''' Returns the new item's position as Count - 1, which is its index when the base appends
        ''' at the end; with three items present, adding one makes Count 4 and returns 3.
        ''' </summary>
        Public Function Add(ByVal Item As CALNENIX.API.GeneralLedgerInfo.IGLARAccountPair) As Integer Implements CALNENIX.API.GeneralLedgerInfo.IGLARAccountPairs.Add
            MyBase.Add(Item)
            Return Me.Count - 1
        End Function

        Public Function AddNew() As CALNENIX.API.GeneralLedgerInfo.IGLARAccountPair Implements CALNENIX.API.GeneralLedgerInfo.IGLARAccountPairs.AddNew
            ' Goes through BindingList's own AddNew, which creates the item, adds it to the list
            ' and raises the binding notifications; the cast requires the base collection to be a
            ' BindingList of IBusinessObject.
            Return CType(CType(Me, System.ComponentModel.BindingList(Of IBusinessObject)).AddNew(), CALNENIX.API.GeneralLedgerInfo.IGLARAccountPair)
        End Function

        ''' <summary>
        ''' Creates an item of the resolved item type through the base factory and hands it back
        ''' typed as the item interface.
        ''' </summary>
        Public Function CreateNew() As CALNENIX.API.GeneralLedgerInfo.IGLARAccountPair Implements CALNENIX.API.GeneralLedgerInfo.IGLARAccountPairs.CreateNew
            Dim obj As IBusinessObject = MyBase.BaseCreateNew
            ' The object is flagged as new before it is returned, so it is handled as a record not
            ' yet stored.
            obj.IsNewObjectFlag = True
            Return CType(obj, CALNENIX.API.GeneralLedgerInfo.IGLARAccountPair)
        End Function

        ''' <summary>
        ''' Delegates removal to the base collection, which receives the item as a general business
        ''' object.
        ''' </summary>
        Public Sub Remove(ByVal Item As CALNENIX.API.GeneralLedgerInfo.IGLARAccountPair) Implements CALNENIX.API.GeneralLedgerInfo.IGLARAccountPairs.Remove
            MyBase.Remove(Item)
        End Sub
#End Region

#Region " InitializeSchema "
        ''' <summary>
        ''' Builds the mapping between properties and the FGL_AR_ACCOUNT_PAIR table; reads
        ''' _ListInterface, which is Nothing until InitializeClass has run, so calling this first
        ''' would throw on FullName.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            ' A fresh schema is built on each call and only registered at the end, once every
            ' property has been added.
            Dim objSchema As ISchema = New Schema
            objSchema.Name = _ListInterface.FullName
            objSchema.ItemCaption = "GL AR Account Pair"

            objSchema.TableName = "FGL_AR_ACCOUNT_PAIR"
            objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' Each property below is declared with Read access; key positions run 1
            ' OrganizationId, 2 OrganizationUnitId, 3 Subsystem, 4 ARAccount, 5 PPLAccount.
            With objSchema
                ' Organization ID
                Dim objOrganizationId As New StringValuePropertyInfo
                With objOrganizationId
                    .Name = "OrganizationId"
                    .ColumnName = "ORG_ID"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Organization"
                    .Description = "This value property displays the organization ID."
                    .IsValueType = True
                    .IsRequired = True
                    ' First part of the composite key; values are limited to 8 characters and
                    ' forced to upper case.
                    .KeyPosition = 1
                    .MaxLength = 8
                    .Capitalization = Enumerations.CapitalizationRuleEnum.ToUpperCase
                    .AccessModifier = Enumerations.AccessModifiers.Read
                    .TypeRef = "ORG"
                End With
                .Add(objOrganizationId)

                ' Org Unit ID
                Dim objOrganizationUnitId As New StringValuePropertyInfo
                With objOrganizationUnitId
                    .Name = "OrganizationUnitId"
                    .ColumnName = "ORG_UNIT_ID"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Org Unit"
                    .Description = "This value property displays the Org Unit ID."
                    .IsValueType = True
                    .IsRequired = True
                    .KeyPosition = 2
                    .MaxLength = 8
                    .Capitalization = Enumerations.CapitalizationRuleEnum.ToUpperCase
                    .AccessModifier = Enumerations.AccessModifiers.Read
                    .TypeRef = "ORG"
                    ' OrganizationUnitId is the only property here offered for advanced search.
                    .IsAvailableforAdvancedSearch = True
                End With
                .Add(objOrganizationUnitId)

                ' Added By
                Dim objAddedBy As New StringValuePropertyInfo
                With objAddedBy
                    .Name = "AddedBy"
                    .ColumnName = "ADDOPER"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Added by"
                    .Description = "This value property displays the name of the person who created the record."
                    .IsValueType = True
                    ' Unlike the modification fields below, the creator is required, so a record
                    ' must always carry AddedBy.
                    .IsRequired = True
                    .MaxLength = 20
                    .Capitalization = Enumerations.CapitalizationRuleEnum.ToUpperCase
                    .AccessModifier = Enumerations.AccessModifiers.Read
                    .TypeRef = "USER_ID"
                End With
                .Add(objAddedBy)

                ' Added On
                Dim objAddedOn As New DateValuePropertyInfo
                With objAddedOn
                    .Name = "AddedOn"
                    .ColumnName = "ADDDATE"
                    .Type = GetType(DateTime)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Added on"
                    .Description = "This value property displays the date the record was created."
                    .IsValueType = True
                    .AccessModifier = Enumerations.AccessModifiers.Read
                    ' AddedOn and ChangedOn are not marked required, unlike AddedBy.
                    .TypeRef = "datetime"
                End With
                .Add(objAddedOn)

                ' Modified By
                Dim objChangedBy As New StringValuePropertyInfo
                With objChangedBy
                    .Name = "ChangedBy"
                    .ColumnName = "MODOPER"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Modified by"
                    .Description = "This value property displays the name of the last person to modify the record."
                    .IsValueType = True
                    .MaxLength = 20
                    .Capitalization = Enumerations.CapitalizationRuleEnum.ToUpperCase
                    .AccessModifier = Enumerations.AccessModifiers.Read
                    .TypeRef = "USER_ID"
                End With
                .Add(objChangedBy)

                ' Modified On
                Dim objChangedOn As New DateValuePropertyInfo
                With objChangedOn
                    .Name = "ChangedOn"
                    .ColumnName = "MODDATE"
                    .Type = GetType(DateTime)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Modified on"
                    .Description = "This value property displays the date the record was last modified."
                    .IsValueType = True
                    .AccessModifier = Enumerations.AccessModifiers.Read
                    .TypeRef = "datetime"
                End With
                .Add(objChangedOn)

                ' Concurrency ID
                Dim objConcurrencyId As New LongValuePropertyInfo
                With objConcurrencyId
                    .Name = "ConcurrencyId"
                    .ColumnName = "CONCURRENCY_ID"
                    .Type = GetType(Long)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Concurrency ID"
                    .Description = "This value property displays the concurrency ID."
                    .IsValueType = True
                    .MinValue = 0
                    ' Range runs from 0 up to twelve nines, the largest value this schema accepts
                    ' for the concurrency ID.
                    .MaxValue = 999999999999
                    .AccessModifier = Enumerations.AccessModifiers.Read
                    .TypeRef = "CONCURRENCY_ID"
                End With
                .Add(objConcurrencyId)

                ' Purpose
                Dim objPurpose As New StringValuePropertyInfo
                With objPurpose
                    .Name = "Purpose"
                    .ColumnName = "PURPOSE"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Purpose"
                    .Description = "This value property displays the account's purpose."
                    .IsValueType = True
                    ' Free text up to 100 characters with no capitalization rule, so its case is
                    ' kept as entered.
                    .MaxLength = 100
                    .AccessModifier = Enumerations.AccessModifiers.Read
                    .TypeRef = "COMMENTS_SHORT"
                End With
                .Add(objPurpose)

                ' Company Number  
                Dim objCompanyNumber As New CodePropertyInfo
                ' Required but given no key position, so the company number is not part of the
                ' record's identity and is not used by Fill.
                With objCompanyNumber
                    .Name = "CompanyNumber"
                    .ColumnName = "COMPANY_NUMBER"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                    .Type = GetType(FGLCompanyLookup)
                    .Caption = "Company"
                    .Description = "Company"
                    .IsRequired = True
                    .AccessModifier = Enumerations.AccessModifiers.Read
                    ' The company lookup takes the record's ORG_ID as its only parameter.
                    .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
                End With
                .Add(objCompanyNumber)

                ' AR Account
                Dim objARAccount As New CodePropertyInfo
                ' The AR and prepayment accounts share the account, company_number and org_id
                ' parameters but differ in their fixed class and function codes: this one passes
                ' "A" and "AR".
                With objARAccount
                    .Name = "ARAccount"
                    .ColumnName = "AR_ACCOUNT"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                    .Type = GetType(AccountNumber)
                    .Caption = "AR Account"
                    .Description = "AR Account"
                    .KeyPosition = 4
                    .IsRequired = True
                    .AccessModifier = Enumerations.AccessModifiers.Read
                    .Parameters.Add(New CodeParameter("account_class_code", "A", False))
                    .Parameters.Add(New CodeParameter("account", "ar_account", True))
                    .Parameters.Add(New CodeParameter("company_number", "company_number", True))
                    .Parameters.Add(New CodeParameter("account_function_code", "AR", False))
                    .Parameters.Add(New CodeParameter("org_id", "org_id", True))
                End With
                .Add(objARAccount)

                ' PPL Account
                Dim objPPLAccount As New CodePropertyInfo
                ' Same parameter layout as ARAccount, with fixed codes "L" and "PPL" instead of
                ' "A" and "AR".
                With objPPLAccount
                    .Name = "PPLAccount"
                    .ColumnName = "PPL_ACCOUNT"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                    .Type = GetType(AccountNumber)
                    .Caption = "Prepayment Account"
                    .Description = "Prepayment Account"
                    .KeyPosition = 5
                    .IsRequired = True
                    .AccessModifier = Enumerations.AccessModifiers.Read
                    .Parameters.Add(New CodeParameter("account_class_code", "L", False))
                    .Parameters.Add(New CodeParameter("account", "ppl_account", True))
                    .Parameters.Add(New CodeParameter("company_number", "company_number", True))
                    .Parameters.Add(New CodeParameter("account_function_code", "PPL", False))
                    .Parameters.Add(New CodeParameter("org_id", "org_id", True))
                End With
                .Add(objPPLAccount)

                ' Third key part; the lookup passes a fixed Product_Flag of "Y".
                Dim objSubsystem As New CodePropertyInfo
                With objSubsystem
                    .Name = "Subsystem"
                    .ColumnName = "SUBSYSTEM"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                    .Type = GetType(AppSubsystem)
                    .Caption = "Subsystem"
                    .Description = "Subsystem"
                    .KeyPosition = 3
                    .IsRequired = True
                    ' Once saved, the subsystem cannot be changed by an update; only a new record
                    ' can set it.
                    .IsReadOnly.OnUpdate = True
                    .AccessModifier = Enumerations.AccessModifiers.Read
                    .Parameters.Add(New CodeParameter("Product_Flag", "Y", False))
                End With
                .Add(objSubsystem)

                ' ARAccountInfo (List Property)
                Dim objARAccountInfo As New ListPropertyInfo
                ' Links each pair to its AR account's master record, matched on OrganizationId and
                ' ARAccount against Account; MinOccurs 0 and MaxOccurs 1 allow no match or one.
                With objARAccountInfo
                    .Name = "ARAccountInfo"
                    .Type = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
                    .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                    .Caption = "AR Account Info"
                    .Description = "This list property displays information about the AR account."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 1
                    ' Company number is not part of the match, so the link relies on organization
                    ' and account alone.
                    .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.None))
                    .Relationship.Add(New RelationshipPair("ARAccount", "Account", True, Enumerations.ValuePropogationFlags.None))
                    .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
                    .AccessModifier = Enumerations.AccessModifiers.Read
                End With
                .Add(objARAccountInfo)

                ' PPLAccountInfo (List Property)
                Dim objPPLAccountInfo As New ListPropertyInfo
                ' Mirrors ARAccountInfo but matches PPLAccount against the master's Account field.
                With objPPLAccountInfo
                    .Name = "PPLAccountInfo"
                    .Type = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
                    .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                    .Caption = "PPL Account Info"
                    .Description = "This list property displays information about the PPL account."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 1
                    .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.None))
                    .Relationship.Add(New RelationshipPair("PPLAccount", "Account", True, Enumerations.ValuePropogationFlags.None))
                    .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
                    .AccessModifier = Enumerations.AccessModifiers.Read
                End With
                .Add(objPPLAccountInfo)

            End With

            ' The schema becomes visible to the base only after this Add, once every property has
            ' been attached.
            MyBase.Schemas.Add(objSchema)
        End Sub
#End Region

        ''' <exclude/>
        Public Overloads Shared Function PropertyDescriptors() As Global.System.ComponentModel.PropertyDescriptorCollection
            ' Binding metadata comes from the resolved item type, not from this list, so grids
            ' bound to the list show the pair's properties.
            Dim apiType As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.GeneralLedgerInfo.IGLARAccountPair))
            ' FlattenHierarchy lets an inherited public shared PropertyDescriptors be found; the
            ' lookup is by name only, so more than one such overload raises
            ' AmbiguousMatchException.
            Dim method As System.Reflection.MethodInfo = apiType.GetMethod("PropertyDescriptors", Global.System.Reflection.BindingFlags.Static Or Global.System.Reflection.BindingFlags.Public Or Global.System.Reflection.BindingFlags.FlattenHierarchy)

            If (method Is Nothing) Then
                ' When the item type has no such method, standard TypeDescriptor reflection over
                ' its public properties is used instead.
                Return Global.System.ComponentModel.TypeDescriptor.GetProperties(apiType)
            End If
            ' Invoked with no target and no arguments, which fits only a shared method that takes
            ' no parameters.
            Return CType(method.Invoke(Nothing, Nothing), Global.System.ComponentModel.PropertyDescriptorCollection)
        End Function

    End Class
End Namespace
