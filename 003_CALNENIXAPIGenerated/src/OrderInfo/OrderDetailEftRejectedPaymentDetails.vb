' Holds IOrderDetailEftRejectedPaymentDetail items as a typed, bindable collection over the base
' BusinessObjectCollection. InitializeClass records the list and item interfaces and resolves each
' to its concrete type through App.GetAPITypeForInterface. InitializeSchema then names its schema
' after the list interface and maps ten properties to columns of
' ORDER_DETAIL_EFT_REJECTED_PYMT_DETAIL. Loading goes through the shared Filter: the keyed Fill
' resets it, adds the primary key value and calls the parameterless Fill. Add, AddNew, CreateNew
' and Remove are typed wrappers over base list operations, and PropertyDescriptors defers to the
' item type.
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Enumerations

Namespace OrderInfo
    ''' <summary>
    ''' Bindable and ListBindable mark the collection for data binding as a list; Serializable goes
    ''' with the deserialization constructor below.
    ''' </summary>
    <Serializable(), System.ComponentModel.Bindable(True), System.ComponentModel.Description("A collection of Order Detail Eft Rejected Pymt Detail objects"), System.ComponentModel.ListBindable(True)>
Public Class OrderDetailEftRejectedPaymentDetails
    Inherits BusinessObjectCollection
    Implements IOrderDetailEftRejectedPaymentDetails



#Region " CLASS MEMBERS "

#End Region

#Region "CONSTRUCTORS"

    ''' <summary>
    ''' With no explicit base call, VB runs the base parameterless constructor here.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.new(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor; restoring state is left to the base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Protected Overrides Sub InitializeClass()
        ' Only an empty Name is replaced, so a name set earlier is kept.
        If Name.Length = 0 Then Name = "OrderDetailEftRejectedPaymentDetails"
        CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.OrderInfo
        ' _ListInterface must be set before InitializeSchema runs, because the schema name is
        ' taken from its FullName.
        _ListInterface = GetType(IOrderDetailEftRejectedPaymentDetails)
        ' The concrete types come from App's interface registry rather than from these class
        ' names, so _ListType and _ItemType are whatever implementations are registered for the
        ' interfaces.
        _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(IOrderDetailEftRejectedPaymentDetail)
        _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
    End Sub


#End Region

#Region "PROPERTIES"
    ' ** This property is added to overload the base class 'Item' property. If
    ' ** this is not done, then VB.Net is unable to compile this class based on
    ' ** the inheritance rules for overloaded properties.
    Public ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderDetailEftRejectedPaymentDetail
        Get
            ' Both bounds are checked: with 3 items, index 3 or -1 gives Nothing instead of an
            ' exception, so callers must test the result.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                ' The stored item is cast to the item interface, so an item that does not
                ' implement it makes this throw.
                Item = CType(Me.Items(nIndex), IOrderDetailEftRejectedPaymentDetail)
            Else
                Item = Nothing
            End If
        End Get
    End Property


#End Region

#Region "METHODS"

    Public Overridable Overloads Sub Fill(ByVal OrderDetailEftRejectedPymtDetailId As Long)
        ' ** This sub was generated to assist in identifying what method is required
        ' ** to fill this business object type.
        ' ** When the required signature was filled out, the required key fields were
        ' ** passed as parameters. However, depending on your business requirements
        ' ** you may want to expand on these parameters
        Filter.Reset()
        ' The filter key is the schema property name that carries KeyPosition 1, not its column
        ' name.
        Filter.Add("OrderDetailEftRejectedPymtDetailId", OrderDetailEftRejectedPymtDetailId)
        ' Filter.Reset above cleared any earlier conditions, so only the key condition is set when
        ' this Fill runs.
        Fill()
    End Sub

    Public Function Add(ByVal Item As IOrderDetailEftRejectedPaymentDetail) As Integer Implements IOrderDetailEftRejectedPaymentDetails.Add
        MyBase.Add(Item)
        ' Returns the index the item would have if the base appended it: with 2 items before the
        ' call, Count becomes 3 and 2 is returned.
        Add = Me.Count() - 1
    End Function

    Public Shadows Function AddNew() As IOrderDetailEftRejectedPaymentDetail Implements IOrderDetailEftRejectedPaymentDetails.AddNew
        ' Shadows hides the base AddNew for callers holding this type and gives an interface-typed
        ' result.
        AddNew = MyBase.AddNew()
    End Function

    Public Shadows Function CreateNew() As IOrderDetailEftRejectedPaymentDetail Implements IOrderDetailEftRejectedPaymentDetails.CreateNew
        Dim objItem As IBusinessObject = BaseCreateNew()
        ' The new-object flag is set here before the cast; AddNew above does not set it itself.
        objItem.IsNewObjectFlag = True
        CreateNew = CType (objItem, IOrderDetailEftRejectedPaymentDetail)
    End Function

    Public Shadows Sub Remove(ByVal Item As IOrderDetailEftRejectedPaymentDetail) Implements IOrderDetailEftRejectedPaymentDetails.Remove
        MyBase.Remove(Item)
    End Sub

    Protected Overrides Sub InitializeSchema()
        Dim objSchema As ISchema

        objSchema = New Schema()
        ' The schema is named after the list interface, which InitializeClass must already have
        ' set.
        objSchema.Name = _ListInterface.FullName

        objSchema.ItemCaption = "Order Detail Eft Rejected Pymt Detail"
        objSchema.TableName = "ORDER_DETAIL_EFT_REJECTED_PYMT_DETAIL"
        ' Converting the literal "False" gives the Boolean False.
        objSchema.UsePrimarySearchGroup = CType("False", Boolean)
        objSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

        Dim propOrderDetailEftRejectedPymtDetailId As LongValuePropertyInfo
        propOrderDetailEftRejectedPymtDetailId = New LongValuePropertyInfo()
        With propOrderDetailEftRejectedPymtDetailId
            .Name = "OrderDetailEftRejectedPymtDetailId"
            .ColumnName = "ORDER_DETAIL_EFT_REJECTED_PYMT_DETAIL_ID"
            .Type = GetType(Long)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.General
            .Caption = "Order Detail Eft Rejected Pymt Detail Id"
            .Description = "Order Detail Eft Rejected Pymt Detail Id"
            .IsValueType = True
            .IsRequired = True
            ' The only property given a key position; the keyed Fill filters on it.
            .KeyPosition = 1
            .MinValue = 0
            ' The range is 0 to 999,999,999,999, a twelve-digit id.
            .MaxValue = 999999999999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "NUMERIC_ID"
        End With

        objSchema.Add(propOrderDetailEftRejectedPymtDetailId)

        Dim propOrderDetailEftRejectedPymtId As LongValuePropertyInfo
        propOrderDetailEftRejectedPymtId = New LongValuePropertyInfo()
        With propOrderDetailEftRejectedPymtId
            .Name = "OrderDetailEftRejectedPymtId"
            .ColumnName = "ORDER_DETAIL_EFT_REJECTED_PYMT_ID"
            .Type = GetType(Long)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.General
            .Caption = "Order Detail Eft Rejected Pymt Id"
            .Description = "Order Detail Eft Rejected Pymt Id"
            .IsValueType = True
            .IsRequired = True
            ' Required, but with no key position, unlike the detail id above.
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "NUMERIC_ID"
        End With

        objSchema.Add(propOrderDetailEftRejectedPymtId)

        Dim propCollectionAttemptDate As DateValuePropertyInfo
        propCollectionAttemptDate = New DateValuePropertyInfo()
        With propCollectionAttemptDate
            .Name = "CollectionAttemptDate"
            .ColumnName = "COLLECTION_ATTEMPT_DATE"
            .Type = GetType(Date)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.General
            .Caption = "Collection Attempt Date"
            .Description = "Collection Attempt Date"
            .IsValueType = True
            ' Required date; AddedOn is required too, while ChangedOn further down is not.
            .IsRequired = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With

        objSchema.Add(propCollectionAttemptDate)

        Dim propEft681ReportingJobId As LongValuePropertyInfo
        propEft681ReportingJobId = New LongValuePropertyInfo()
        With propEft681ReportingJobId
            ' The property name differs from the column EFT681_TRS_JOB_ID and from the variable's
            ' casing; lookups go by this Name. It sets no IsRequired, unlike both id properties
            ' above.
            .Name = "EFT681ReportingJobId"
            .ColumnName = "EFT681_TRS_JOB_ID"
            .Type = GetType(Long)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.General
            .Caption = "EFT681 Reporting Job Id"
            .Description = "EFT681 Reporting Job Id"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "NUMERIC_ID"
        End With

        objSchema.Add(propEft681ReportingJobId)

        Dim propAddedBy As StringValuePropertyInfo
        propAddedBy = New StringValuePropertyInfo()
        With propAddedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.General
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            ' Upper-case capitalization is applied to both user-id fields, AddedBy and ChangedBy,
            ' with a 20-character limit.
            .Capitalization = CapitalizationRuleEnum.eUcase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "USER_ID"
        End With

        objSchema.Add(propAddedBy)

        Dim propAddedOn As DateValuePropertyInfo
        propAddedOn = New DateValuePropertyInfo()
        With propAddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.General
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With

        objSchema.Add(propAddedOn)

        Dim propChangedBy As StringValuePropertyInfo
        propChangedBy = New StringValuePropertyInfo()
        With propChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.General
            .Caption = "Changed By"
            .Description = "Changed By"
            .IsValueType = True
            ' ChangedBy and ChangedOn are not required, unlike their Added counterparts, since a
            ' row can exist before any change.
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.eUcase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "USER_ID"
        End With

        objSchema.Add(propChangedBy)

        Dim propChangedOn As DateValuePropertyInfo
        propChangedOn = New DateValuePropertyInfo()
        With propChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.General
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With

        objSchema.Add(propChangedOn)

        Dim propConcurrencyId As StringValuePropertyInfo
        propConcurrencyId = New StringValuePropertyInfo()
        With propConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            ' Declared here as a String of at most 9 characters with its own CONCURRENCY_ID type
            ' reference.
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.General
            .Caption = "Concurrency Id"
            .Description = "Concurrency Id"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 9
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "CONCURRENCY_ID"
        End With

        objSchema.Add(propConcurrencyId)

        Dim propAchReturnCode As CodePropertyInfo
        propAchReturnCode = New CodePropertyInfo()
        With propAchReturnCode
            .Name = "AchReturnCode"
            .ColumnName = "ACH_RETURN_CODE"
            .IsValueType = True
            ' Declared as a fielded code of type AppCode rather than a plain value; it has no
            ' TypeRef and no IsRequired.
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.FieldedCode
            .Type = GetType(AppCode)
            .Caption = "Ach Return"
            .Description = "Ach Return"
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            ' The Type and Subsystem code parameters are stored with the property for code
            ' handling elsewhere.
            .Parameters.Add(New CodeParameter("Type", "RETURN_RSN", False))
            .Parameters.Add(New CodeParameter("Subsystem", "EFT", False))
        End With

        ' Every one of the ten properties is declared ReadOnly, and the schema is only registered
        ' in Schemas after all of them are added.
        objSchema.Add(propAchReturnCode)


        '*** Add this schema to the collection.
        Schemas.Add(objSchema)

    End Sub

    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        '*** This property descriptor function should simply view the value from the
        '*** IOrderDetailEftRejectedPaymentDetail defined for the corresponding item 
        '*** of this collection object. The only time the section of code below WILL NOT WORK 
        '*** is if the item interface does not define a PropertyDescriptors method.
        Dim objType As Type
        ' Looked up by reflection so each item type can supply its own descriptor list.
        Dim mthd As Reflection.MethodInfo

        objType = App.GetAPITypeForInterface(GetType(IOrderDetailEftRejectedPaymentDetail))
        ' FlattenHierarchy together with Public and Static also finds a public shared
        ' PropertyDescriptors inherited from a base type, like the one OrderDetailEftInfo
        ' declares.
        mthd = objType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)

        If mthd Is Nothing Then
            ' Without such a method, the item type's descriptors come straight from
            ' TypeDescriptor, with no Bindable filter and no fixed order.
            Return System.ComponentModel.TypeDescriptor.GetProperties(objType)
        Else
            ' Invoked with no target because the method is shared and takes no arguments; the
            ' result is cast, so a method returning another type fails here.
            Return CType(mthd.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function

#End Region

End Class
End Namespace
