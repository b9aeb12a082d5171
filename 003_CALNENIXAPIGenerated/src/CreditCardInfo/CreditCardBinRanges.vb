Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CreditCardInfo
Imports CALNENIX.Enumerations
Imports System.ComponentModel

Namespace CreditCardInfo
    ''' <summary>
    ''' Typed collection of credit card BIN ranges. The concrete list and item classes are looked up
    ''' by interface when the class initialises, and the table mapping is declared in
    ''' InitializeSchema.
    ''' </summary>
    <Description("A collection of CreditCardBinRange objects."), Bindable(True), ListBindable(True), Serializable()>
    Public Class CreditCardBinRanges
        Inherits BusinessObjectCollection
        Implements ICreditCardBinRanges

#Region " Constructors "
        ''' <summary>
        '''  Parameterless constructor.  Needed for Serialization.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()

            MyBase.New()

        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.new(OrgId, OrgUnitId)
        End Sub
        ''' <summary>
        ''' InitializeClass assigns "CreditCardBinRanges" only when Name is empty, so a non-empty
        ''' name passed here is not replaced by that default.
        ''' </summary>
        Public Sub New(ByVal [Name] As String, ByVal ParentObject As IBusinessObject)
            MyBase.new([Name], ParentObject)
        End Sub


#End Region

#Region " Serialization "

        ''' <summary>
        '''  Deserialization constructor.
        ''' </summary>
        ''' <param name="info"></param>
        ''' <param name="context"></param>
        ''' <remarks>This constructor is common to all BusinessObjects (except for the ApplicationDataLayer object).</remarks>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

            MyBase.New(info, context)

        End Sub

#End Region

#Region " ICreditCardBinRanges |  Collection-specific Behaviors "

#Region " InitializeClass "

        ''' <summary>
        '''  Specifies class-level behaviors.
        ''' </summary>
        ''' <remarks>This method is overridden in subclasses to provide class-specific behaviors.</remarks>
        Protected Overrides Sub InitializeClass()

            'Collections should generally define a Name when the collection is a 'named'
            '  (i.e. declared) property of an object.
            If Me.Name.Length = 0 Then Me.Name = "CreditCardBinRanges"

            'Specifies this classes namespace within the framework schema (illustrated in method InitializeSchema).
            Me.CALNENIXNamespace = NamespaceEnum.CreditCardInfo

            'Specifies the List interface for this object class; and the 
            '  concrete class that should be instantiated for this class's List type.
            Me._ListInterface = GetType(ICreditCardBinRanges)
            ' Reads _ListInterface, so it must follow the assignment above. InitializeSchema also
            ' reads _ListInterface.FullName and fails with a null reference if this method has not
            ' run first.
            Me._ListType = [App].GetAPITypeForInterface(Me._ListInterface)

            'Specifies the Item interface for this object class; and the 
            '  concrete class that should be instantiated for this class's Item type.
            Me._ItemInterface = GetType(ICreditCardBinRange)
            ' Same lookup for the item type. It reads _ItemInterface, so these two assignments
            ' must stay in this order.
            Me._ItemType = [App].GetAPITypeForInterface(Me._ItemInterface)

        End Sub

#End Region

#Region " Indexers "
        ''' <summary>
        '''  The list indexer.
        ''' </summary>
        ''' <param name="nIndex"></param>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As ICreditCardBinRange Implements ICreditCardBinRanges.Item
            Get

                ' An index outside 0 to Count - 1 returns Nothing instead of throwing, so callers
                ' must test the result. For a list of 3, index 3 or -1 yields Nothing.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' CType throws InvalidCastException if the base list holds an object that does
                    ' not implement ICreditCardBinRange.
                    Return CType(MyBase.Item(nIndex), ICreditCardBinRange)
                Else
                    Return Nothing
                End If

            End Get
        End Property

#End Region

#Region " Fill "

        ''' <summary>
        '''  Populates the collection by calling the Data Access Layer.
        ''' </summary>
        ''' <param name="CreditCardBinRangeId"></param>
        ''' <remarks></remarks>
        Public Overridable Overloads Sub Fill(ByVal CreditCardBinRangeId As Long)

            ' Reset comes before Add so this fill is constrained by the id alone, not by criteria
            ' left from an earlier call.
            Me.Filter.Reset()
            ' The key must match the schema property Name "CreditCardBinRangeId". The value is
            ' passed as text, so 42 becomes "42".
            Me.Filter.Add("CreditCardBinRangeId", CStr(CreditCardBinRangeId))

            Me.Fill()

        End Sub

#End Region

#Region " Add "

        ''' <summary>
        '''  Method to add the specified item to the collection.
        ''' </summary>
        ''' <param name="Item"></param>
        ''' <returns>The index of the added item.</returns>
        ''' <remarks></remarks>
        Public Overloads Function Add(ByVal Item As ICreditCardBinRange) As Integer Implements ICreditCardBinRanges.Add

            MyBase.Add(CType(Item, IBusinessObject))
            ' Count - 1 is the new item's index only while MyBase.Add appends at the end. With 3
            ' items before the call, it returns 3.
            Return Me.Count - 1

        End Function

#End Region

#Region " AddNew "

        ''' <summary>
        '''  Method to add a new (empty) item to the collection.
        ''' </summary>
        ''' <returns>The index of the added item.</returns>
        ''' <remarks>This method is equivalent to the DataView's AddNew() method.</remarks>
        Public Shadows Function AddNew() As ICreditCardBinRange Implements ICreditCardBinRanges.AddNew

            ' Shadows only narrows the return type; the base AddNew does all the work.
            Return CType(MyBase.AddNew, ICreditCardBinRange)

        End Function

        ''' <summary>
        '''  Method to Create a new (empty) item to the collection.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>This method only creates a new object, it does not add it to the collection.  
        ''' </remarks>
        Public Shadows Function CreateNew() As ICreditCardBinRange Implements ICreditCardBinRanges.CreateNew

            Dim objNew As IBusinessObject


            objNew = MyBase.BaseCreateNew

            ' The object comes back flagged as new but is not in the collection. It joins the list
            ' only through a later Add.
            objNew.IsNewObjectFlag = True

            Return CType(objNew, ICreditCardBinRange)

        End Function

#End Region

#Region " Remove "

        ''' <summary>
        '''  Method to remove the specified item from the collection.
        ''' </summary>
        ''' <param name="Item"></param>
        ''' <remarks></remarks>
        Public Overloads Sub Remove(ByVal Item As ICreditCardBinRange) Implements ICreditCardBinRanges.Remove

            MyBase.Remove(CType(Item, IBusinessObject))

        End Sub

#End Region

#End Region

#Region " Schema "

        ''' <summary>
        '''  Specifies the Schema property info for this collection type.
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub InitializeSchema()

            Dim objSchema As ISchema
            Dim doValue As BooleanValuePropertyInfo
            Dim soValue As StringValuePropertyInfo
            Dim dtValue As DateValuePropertyInfo
            Dim coCode As CodePropertyInfo
            Dim soChangedByValue As StringValuePropertyInfo
            Dim dtChangedOnValue As DateValuePropertyInfo
            Dim loConcurrencyIdValue As LongValuePropertyInfo
            Dim loValue As LongValuePropertyInfo
            Dim soLowerLimit As StringValuePropertyInfo
            Dim soHigherLimit As StringValuePropertyInfo

            ' The schema is named after the list interface, so it is registered under
            ' ICreditCardBinRanges rather than under the concrete class.
            objSchema = New Schema
            objSchema.Name = Me._ListInterface.FullName
            objSchema.ItemCaption = "CreditCard Bin Range"
            objSchema.TableName = "CCP_BIN_RANGE"
            objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
            '-----------------------------------------------------------------

            loValue = New LongValuePropertyInfo
            With loValue
                .Name = "CreditCardBinRangeId"
                .ColumnName = "CCP_BIN_RANGE_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Credit Card Bin Range ID"
                .Description = "This value property displays the credit card bin range ID."
                .IsValueType = True
                .IsRequired = True 
                ' The id is the only property given a KeyPosition, which is why Fill(Long) filters
                ' on it alone.
                .KeyPosition = 1
                .MinValue = 0
                ' 999999999999 is twelve nines, well inside the range of Long, so any id accepted
                ' here fits the property type.
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "NUMERIC_ID"
            End With
            objSchema.Add(loValue)

            soLowerLimit = New StringValuePropertyInfo
            With soLowerLimit
                .Name = "LowerLimit"
                .ColumnName = "LOWER_LIMIT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Limit Low"
                .Description = "This value property displays the limit low."
                .IsValueType = True
                .IsRequired = True
                ' The limits are kept as text of up to 20 characters, not as numbers. Plain string
                ' comparison orders "5" after "45", so any range test on them has to take length
                ' into account.
                .MaxLength = 20
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "CREDIT_CARD_NUMBER"
            End With
            objSchema.Add(soLowerLimit)

            soHigherLimit = New StringValuePropertyInfo
            With soHigherLimit
                .Name = "HigherLimit"
                .ColumnName = "HIGHER_LIMIT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Limit High"
                .Description = "This value property displays the limit high."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "CREDIT_CARD_NUMBER"
            End With
            objSchema.Add(soHigherLimit)

            doValue = New BooleanValuePropertyInfo
            With doValue
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Active"
                .Description = "This value property allows for the setting of the Active flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "YES_NO"
            End With
            objSchema.Add(doValue)

            soValue = New StringValuePropertyInfo
            With soValue
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Proper
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"
            End With
            objSchema.Add(soValue)

            dtValue = New DateValuePropertyInfo
            With dtValue
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            objSchema.Add(dtValue)

            soChangedByValue = New StringValuePropertyInfo
            With soChangedByValue
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Proper
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"
            End With
            objSchema.Add(soChangedByValue)

            dtChangedOnValue = New DateValuePropertyInfo
            With dtChangedOnValue
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            objSchema.Add(dtChangedOnValue)

            loConcurrencyIdValue = New LongValuePropertyInfo
            With loConcurrencyIdValue
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "CONCURRENCY_ID"
            End With
            objSchema.Add(loConcurrencyIdValue)

            coCode = New CodePropertyInfo
            With coCode
                .Name = "BinRangeCode"
                .ColumnName = "BIN_RANGE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Bin Range"
                .Description = "This code property displays the Bin Range code."
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadOnly
                ' Subsystem "CCP" and Type "BIN_RANGE" are fixed strings that travel with the
                ' BinRangeCode property definition. Renaming the code type means editing them
                ' here.
                .Parameters.Add(New CodeParameter("Subsystem", "CCP", False))
                .Parameters.Add(New CodeParameter("Type", "BIN_RANGE", False))
            End With
            objSchema.Add(coCode)

            Me.Schemas.Add(objSchema)

        End Sub

#End Region

#Region " Property Descriptors "

        ''' <summary>
        '''  Returns this collection's property descriptors.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            Dim Type As Type
            Dim oMember As Reflection.MethodInfo

            ' Resolves the concrete item class registered for the interface, so a subclass's own
            ' PropertyDescriptors is the one found.
            Type = [App].GetAPITypeForInterface(GetType(ICreditCardBinRange))

            ' FlattenHierarchy lets a public static PropertyDescriptors inherited from a base
            ' class match as well. GetMethod with only a name throws AmbiguousMatchException if
            ' more than one overload carries that name.
            oMember = Type.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

            'If no Properties method is defined for a type (perhaps because there are no SensitivePropertyInfos or AttachedPropertyInfos or whatever), 
            '  return the default.
            If oMember Is Nothing Then
                ' The fallback returns every public property in default order, without the
                ' Bindable filter that the item's own method applies.
                Return System.ComponentModel.TypeDescriptor.GetProperties(Type)
            Else
                ' Invoked with no target and no arguments because the method is static and
                ' parameterless. The result must be a PropertyDescriptorCollection or the cast
                ' throws.
                Return CType(oMember.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If

        End Function

#End Region

    End Class
End Namespace
