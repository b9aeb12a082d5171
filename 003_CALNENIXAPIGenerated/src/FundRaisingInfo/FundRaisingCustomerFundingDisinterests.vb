' Holds fund raising customer funding disinterest items and supplies the schema that maps each
' item property to a column of FND_CUSTOMER_FUNDING_DISINTEREST. InitializeClass sets the list and
' item interfaces and resolves their concrete types through App. InitializeSchema then reads
' _ListInterface to name the schema, so the class setup must come first. Fill narrows loading to
' one disinterest id through the shared Filter before calling the base Fill. The remaining methods
' wrap base collection calls and cast results to the item interface, and PropertyDescriptors
' borrows the item type's descriptor list by reflection.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo

    ''' <summary>
    ''' A collection of FundRaisingCustomerFundingDisinterest objects
    ''' </summary>
    <System.Serializable(), _
     System.ComponentModel.Bindable(True), _
     System.ComponentModel.Description("A collection of Fund Raising Customer Funding Disinterest objects"), _
     System.ComponentModel.ListBindable(True)> _
    Public Class FundRaisingCustomerFundingDisinterests
        Inherits BusinessObjectCollection
        Implements API.FundRaisingInfo.IFundRaisingCustomerFundingDisinterests

#Region " Constructors "

        ''' <summary>
        ''' Constructors only forward to BusinessObjectCollection. The Name and ParentObject
        ''' overload gives the collection a name that InitializeClass keeps. The SerializationInfo
        ''' overload serves deserialization.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Initialize "

        Protected Overrides Sub InitializeClass()
            ' Only an empty name is replaced by the default, so a name passed to the constructor
            ' survives initialization.
            If Name.Length = 0 Then
                Name = "FundRaisingCustomerFundingDisinterests"
            End If
            ' Sets the namespace enumeration that files this collection under FundRaisingInfo.
            CALNENIXNamespace = Enumerations.NamespaceEnum.FundRaisingInfo
            _ListInterface = GetType(API.FundRaisingInfo.IFundRaisingCustomerFundingDisinterests)
            ' The concrete list and item types are resolved from the interfaces at run time, so
            ' they are whatever App maps each interface to rather than fixed class references.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(API.FundRaisingInfo.IFundRaisingCustomerFundingDisinterest)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#End Region

#Region " Properties "

        ''' <summary>
        ''' Gets a FundRaisingCustomerFundingDisinterest object from the collection by its index.
        ''' </summary>
        Public ReadOnly Property Item(ByVal nIndex As Integer) As API.FundRaisingInfo.IFundRaisingCustomerFundingDisinterest _
                   Implements API.FundRaisingInfo.IFundRaisingCustomerFundingDisinterests.Item
            Get
                ' Out-of-range indexes return Nothing instead of throwing. With 3 items, indexes 0
                ' to 2 return items, while -1 or 3 fall through to Nothing.
                If nIndex >= 0 And nIndex < Items.Count Then
                    ' DirectCast raises an exception if the stored item does not implement the
                    ' item interface.
                    Return DirectCast(MyBase.Item(nIndex), API.FundRaisingInfo.IFundRaisingCustomerFundingDisinterest)
                End If
                Return Nothing
            End Get
        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' Populates the collection
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal FundRaisingCustomerDisinterestId As Long) _
                   Implements API.FundRaisingInfo.IFundRaisingCustomerFundingDisinterests.Fill
            ' Resets the filter first so conditions from an earlier Fill do not combine with the
            ' new id.
            Filter.Reset()
            ' Filters on the item property name, which the schema maps to
            ' FND_CUSTOMER_DISINTEREST_ID.
            Filter.Add("FundRaisingCustomerDisinterestId", FundRaisingCustomerDisinterestId)
            ' The parameterless base Fill then loads using the filter just set.
            Fill()
        End Sub

        ''' <summary>
        ''' Add an existing object to the collection.
        '''  This is used when you create an object in code rather than through the collection's CreateNew method
        ''' </summary>
        ''' <param name="Item">An FundRaisingCustomerFundingDisinterest object</param>
        ''' <returns>An integer representing the position at which object was added</returns>
        Public Overloads Function Add(ByVal Item As API.FundRaisingInfo.IFundRaisingCustomerFundingDisinterest) As Integer
            ' The return value is Count - 1 read after the base Add, so adding to a list of 4
            ' items returns 4. That equals the new item's position as long as the base Add appends
            ' at the end.
            MyBase.Add(Item)
            Return Count - 1
        End Function

        ''' <summary>
        ''' Creates a new FundRaisingCustomerFundingDisinterest object and adds it to the collection.
        ''' </summary>
        ''' <returns>A new FundRaisingCustomerFundingDisinterest object.</returns>
        Public Overloads Function AddNew() As API.FundRaisingInfo.IFundRaisingCustomerFundingDisinterest
            ' Casts the base result to the item interface; DirectCast throws if the created object
            ' does not implement it.
            Return DirectCast(MyBase.AddNew, API.FundRaisingInfo.IFundRaisingCustomerFundingDisinterest)
        End Function

        ''' <summary>
        ''' Creates a new FundRaisingCustomerFundingDisinterest object and adds it to the collection.
        ''' </summary>
        ''' <returns>A new FundRaisingCustomerFundingDisinterest object.</returns>
        Public Overloads Function CreateNew() As API.FundRaisingInfo.IFundRaisingCustomerFundingDisinterest
            ' Builds the object through BaseCreateNew and sets IsNewObjectFlag before returning
            ' it, a step AddNew does not take here.
            Dim oNew As IBusinessObject = MyBase.BaseCreateNew
            oNew.IsNewObjectFlag = True
            Return DirectCast(oNew, API.FundRaisingInfo.IFundRaisingCustomerFundingDisinterest)
        End Function

        ''' <summary>
        ''' Remove an existing FundRaisingCustomerFundingDisinterest object from the collection.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As API.FundRaisingInfo.IFundRaisingCustomerFundingDisinterest) _
                   Implements API.FundRaisingInfo.IFundRaisingCustomerFundingDisinterests.Remove
            ' Passes the item straight to the base Remove with no extra checks.
            MyBase.Remove(Item)
        End Sub

#End Region

#Region " ISchema "

        ''' <summary>
        ''' Initialize the schema
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            ' Schema
            Dim oSchema As ISchema = New Schema
            ' Uses _ListInterface, which InitializeClass sets, so this depends on InitializeClass
            ' having run first.
            oSchema.Name = _ListInterface.FullName
            oSchema.ItemCaption = "Fund Raising Customer Funding Disinterest"
            ' Every column name below belongs to this table, and the schema treats it as a table
            ' rather than another database object type.
            oSchema.TableName = "FND_CUSTOMER_FUNDING_DISINTEREST"
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' Primary Key
            Dim oFundRaisingCustomerDisinterestId As New LongValuePropertyInfo
            With oFundRaisingCustomerDisinterestId
                .Name = "FundRaisingCustomerDisinterestId"
                .ColumnName = "FND_CUSTOMER_DISINTEREST_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.GeneralProperty
                .Caption = "Fund Raising Customer Disinterest Id"
                .Description = "Fund Raising Customer Disinterest Id"
                .IsValueType = True
                .IsAutoNumbered = True
                .IsRequired = True
                ' KeyPosition 1 makes this the first and only key column in this schema. It is
                ' also flagged auto-numbered, within 0 to 999999999.
                .KeyPosition = 1
                .MinValue = 0
                .MaxValue = 999999999
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(oFundRaisingCustomerDisinterestId)


            Dim oMasterCustomerId As New StringValuePropertyInfo
            With oMasterCustomerId
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.GeneralProperty
                .Caption = "Master Customer Id"
                .Description = "Master Customer Id"
                .IsValueType = True
                .IsRequired = True
                ' The length limit comes from runtime parameters rather than a constant, so it
                ' follows the configured customer id length. Values are padded right-justified
                ' with '0' and no prefix.
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.Original
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.RightJustified
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "CUSTOMER_ID"
            End With
            oSchema.Add(oMasterCustomerId)

            Dim oSubCustomerId As New IntegerValuePropertyInfo
            With oSubCustomerId
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.GeneralProperty
                .Caption = "Sub Customer Id"
                .Description = "Sub Customer Id"
                .IsValueType = True
                .IsRequired = True
                ' SubCustomerId accepts -999 through 999, which allows negative values.
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "SUB_SEQUENCE"
            End With
            oSchema.Add(oSubCustomerId)

            Dim oAddedOn As New DateValuePropertyInfo
            With oAddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.GeneralProperty
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                ' AddedOn and AddedBy are required, while ChangedOn and ChangedBy below are not
                ' marked required.
                .IsRequired = True
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "datetime"
            End With
            oSchema.Add(oAddedOn)

            Dim oAddedBy As New StringValuePropertyInfo
            With oAddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.GeneralProperty
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                .IsRequired = True
                ' AddedBy and ChangedBy share the USER_ID type reference and a 20-character limit.
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Original
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oAddedBy)

            Dim oChangedOn As New DateValuePropertyInfo
            With oChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.GeneralProperty
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "datetime"
            End With
            oSchema.Add(oChangedOn)

            Dim oChangedBy As New StringValuePropertyInfo
            With oChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.GeneralProperty
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Original
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oChangedBy)

            Dim oConcurrencyId As New LongValuePropertyInfo
            With oConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.GeneralProperty
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                .IsRequired = True
                ' This range matches the read-only ConcurrencyId property on the item.
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "CONCURRENCY_ID"
            End With
            oSchema.Add(oConcurrencyId)

            Dim oComments As New StringValuePropertyInfo
            With oComments
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.GeneralProperty
                .Caption = "Comments"
                .Description = ""
                .IsValueType = True
                ' Comments is the only property given an explicit DatabaseFillPriority; it is not
                ' required and allows up to 255 characters.
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
                .MaxLength = 255
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "COMMENTS_MEDIUM"
            End With
            oSchema.Add(oComments)

            Dim oFundingDisinterestCode As New CodePropertyInfo
            With oFundingDisinterestCode
                .Name = "FundingDisinterestCode"
                .ColumnName = "FUNDING_DISINTEREST_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                ' The schema type is AppCode, while the item property is declared as ICode, so
                ' stored code objects are expected to satisfy both.
                .Type = GetType(AppCode)
                .Caption = "Funding Disinterest"
                .Description = "Funding Disinterest Code"
                .IsRequired = True
                .AccessModifier = AccessModifiers.Private
                ' The Type parameter restricts the code list to FUNDING_DISINTEREST entries.
                .Parameters.Add(New CodeParameter("Type", "FUNDING_DISINTEREST", False))
            End With
            ' Schema order differs from the list in the item's PropertyDescriptors, which sorts
            ' descriptors itself.
            oSchema.Add(oFundingDisinterestCode)


            ' Add the schema
            Schemas.Add(oSchema)

        End Sub

#End Region

#Region " Property Descriptors "

        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim miDescriptor As System.Reflection.MethodInfo
            Dim oType As System.Type = App.GetAPITypeForInterface(GetType(API.FundRaisingInfo.IFundRaisingCustomerFundingDisinterest))
            ' Looks for a public shared PropertyDescriptors on the resolved item type.
            ' FlattenHierarchy lets the search find one declared on a base type too.
            miDescriptor = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            If miDescriptor Is Nothing Then
                ' If the item type has no such method, standard TypeDescriptor reflection supplies
                ' its properties unsorted and unfiltered.
                Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
            Else
                ' Invoked with Nothing as the target because the method is shared, and with no
                ' arguments.
                Return DirectCast(miDescriptor.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

#End Region

    End Class

End Namespace
