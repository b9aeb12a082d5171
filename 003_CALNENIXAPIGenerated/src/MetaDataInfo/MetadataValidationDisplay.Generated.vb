' Maps the META_VALIDATION_DISPLAY table to a bindable collection, MetadataValidationDisplays, and
' its item, MetadataValidationDisplay. InitializeClass resolves the concrete list and item types
' from their interfaces through App, and InitializeSchema builds the column-to-property schema
' that the base classes use to load and store rows. Fill narrows a load to one key by resetting
' the collection's Filter and adding the three key criteria. Each item reads and writes its values
' through the base Getter and Setter under the property names declared in that schema, so a name
' in the schema and its property must stay in step. PropertyDescriptors on the collection passes
' through to the item type's own ordered descriptor list.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.MetaDataInfo

Namespace MetaDataInfo

#Region " MetadataValidationDisplays List "

    ''' <summary>
    '''A collection of MetadataValidationDisplay objects.
    ''' </summary>
    <System.ComponentModel.ListBindable(True)> _
    <System.ComponentModel.Bindable(True)> _
    <Serializable()> _
    <System.ComponentModel.Description("A collection of MetadataValidationDisplay objects.")> _
    Public Class MetadataValidationDisplays
        Inherits CALNENIX.API.Core.BusinessObjectCollection

        Implements IMetadataValidationDisplays


#Region " Constructors "

        ''' <summary>
        ''' Initializes a new instance of the MetadataValidationDisplays collection class.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and organization-unit identifiers straight to the base
        ''' collection.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Creates the collection under a given name with a parent object; InitializeClass keeps a
        ''' name that is not empty.
        ''' </summary>
        Public Sub New(Name As String, ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
        
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Sets a default Name only when none was given, so a name passed to the (Name,
        ''' ParentObject) constructor survives.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            If Me.Name.Length = 0 Then
                Me.Name = "MetadataValidationDisplays"
            End If
            Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.MetaDataInfo
            ' The list and item types are looked up through App from their interfaces, so the
            ' types used at run time are whatever App registers for IMetadataValidationDisplays
            ' and IMetadataValidationDisplay.
            _ListInterface = GetType(IMetadataValidationDisplays)
            _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IMetadataValidationDisplay)
            _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#End Region

#Region " Values and Variables "

        ''' <summary>
        ''' Returns Nothing instead of throwing for an index outside the list. With 3 items, indexes
        ''' 0 to 2 return items, while 3 or -1 return Nothing.
        ''' </summary>
        Public ReadOnly Property Item(nIndex As Int32) As IMetadataValidationDisplay Implements IMetadataValidationDisplays.Item
            Get
                ' The And operator evaluates both comparisons every time; the result is still
                ' false as soon as either bound fails.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return CType(MyBase.Item(nIndex), IMetadataValidationDisplay)
                Else
                    Return Nothing
                End If
            End Get
        End Property


#End Region

#Region " Criteria Properties "

#End Region

#Region " Methods "

        ''' <summary>
        ''' Fills the IMetadataValidationDisplays collection from the database.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ValidationCode As String,
                                            ColumnName As String,
                                            SubmittedFlag As Boolean) Implements IMetadataValidationDisplays.Fill
            ' Clearing the filter first stops criteria from an earlier Fill call from combining
            ' with this call's criteria.
            Me.Filter.Reset()
            Me.Filter.Add("ValidationCode", ValidationCode)
            ' ValidationCode, ColumnName and SubmittedFlag are key positions 1, 2 and 3 in the
            ' schema, so these three criteria cover the whole key.
            Me.Filter.Add("ColumnName", ColumnName)
            ' CStr turns the Boolean into "True" or "False", since the filter takes string values.
            Me.Filter.Add("SubmittedFlag", CStr(SubmittedFlag))
            ' The parameterless base Fill runs after the filter is set, so the load uses these
            ' criteria.
            Me.Fill()
        End Sub

        Public Function Add(Item As IMetadataValidationDisplay) As Int32 Implements CALNENIX.API.MetaDataInfo.IMetadataValidationDisplays.Add
            MyBase.Add(Item)
            ' Returns Count - 1 after the add, the index of the last item. With 4 items
            ' beforehand, the call returns 4.
            Return Me.Count - 1
        End Function

        Public Shadows Function AddNew() As IMetadataValidationDisplay Implements IMetadataValidationDisplays.AddNew
            ' The cast picks the AddNew of BindingList(Of IBusinessObject), because this method
            ' shadows that name. The new item is then cast to the item interface.
            Return CType(CType(Me, System.ComponentModel.BindingList(Of IBusinessObject)).AddNew(), IMetadataValidationDisplay)
        End Function

        ''' <summary>
        ''' Creates a new instance of the IMetadataValidationDisplay collection class and returns a reference once it has been added to the list.
        ''' </summary>
        ''' <remarks>All default values for a new business object should be set at this point.</remarks>
        Public Shadows Function CreateNew() As IMetadataValidationDisplay Implements IMetadataValidationDisplays.CreateNew
            ' Gets a new object from the base collection and flags it as new, so defaults for a
            ' new record belong at this point.
            Dim oObject As IBusinessObject = MyBase.BaseCreateNew
            oObject.IsNewObjectFlag = True
            Return CType(oObject, IMetadataValidationDisplay)
        End Function

        Public Shadows Sub Remove(Item As IMetadataValidationDisplay) Implements IMetadataValidationDisplays.Remove
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Initializes the schema for the business object.
        ''' </summary>
        ''' <remarks>All property information objects are created in this method.</remarks>
        Protected Overrides Sub InitializeSchema()
            ' Builds the column map for this collection. The schema name is the full name of the
            ' list interface, and the target is a table, not a view.
            Dim oSchema As ISchema = New Schema()
            oSchema.Name = Me._ListInterface.FullName
            oSchema.ItemCaption = "Metadata Validation Display"
            oSchema.TableName = "META_VALIDATION_DISPLAY"
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


            ' Column 1:  COLUMN_NAME
            Dim oPropertyInfoStringValue1 As CALNENIX.API.Core.StringValuePropertyInfo
            oPropertyInfoStringValue1 = New CALNENIX.API.Core.StringValuePropertyInfo()
            With oPropertyInfoStringValue1
                    .Name = "ColumnName"
                    .ColumnName = "COLUMN_NAME"
                    .Type = GetType(String)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Column Name"
                    .Description = "This value property displays the name of the column."
                    .IsValueType = true
                    .IsRequired = True
                    ' ColumnName is the second part of the composite key, with at most 30
                    ' characters.
                    .KeyPosition = 2
                    .MaxLength =  30
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "TABLE_VIEW_NAME"
            End With
            oSchema.Add(oPropertyInfoStringValue1)


            ' Column 2:  DISPLAY_ORDER
            Dim oPropertyInfoIntegerValue2 As CALNENIX.API.Core.IntegerValuePropertyInfo
            oPropertyInfoIntegerValue2 = New CALNENIX.API.Core.IntegerValuePropertyInfo()
            With oPropertyInfoIntegerValue2
                    .Name = "DisplayOrder"
                    .ColumnName = "DISPLAY_ORDER"
                    .Type = GetType(Int32)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Display Order"
                    .Description = "This value property displays the order the information will display."
                    .IsValueType = true
                    .IsRequired = True
                    ' DisplayOrder accepts values from -999 to 999, so 1000 is outside the range
                    ' and 0 and -5 are inside it.
                    .MinValue = -999
                    .MaxValue = 999
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "SORT_ORDER"
            End With
            oSchema.Add(oPropertyInfoIntegerValue2)


            ' Column 3:  ADDOPER
            Dim oPropertyInfoStringValue3 As CALNENIX.API.Core.StringValuePropertyInfo
            oPropertyInfoStringValue3 = New CALNENIX.API.Core.StringValuePropertyInfo()
            With oPropertyInfoStringValue3
                    .Name = "AddedBy"
                    .ColumnName = "ADDOPER"
                    .Type = GetType(String)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Added by"
                    .Description = "This value property displays the name of the person who created the record."
                    .IsValueType = true
                    ' AddedBy is required and forced to upper case with at most 20 characters;
                    ' ChangedBy below shares the case and length rules but is not required.
                    .IsRequired = True
                    .MaxLength =  20
                    .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UPPER
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "USER_ID"
            End With
            oSchema.Add(oPropertyInfoStringValue3)


            ' Column 4:  ADDDATE
            Dim oPropertyInfoDateValue4 As CALNENIX.API.Core.DateValuePropertyInfo
            oPropertyInfoDateValue4 = New CALNENIX.API.Core.DateValuePropertyInfo()
            With oPropertyInfoDateValue4
                    .Name = "AddedOn"
                    .ColumnName = "ADDDATE"
                    .Type = GetType(Date)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Added on"
                    .Description = "This value property displays the date the record was created."
                    .IsValueType = true
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "datetime"
            End With
            oSchema.Add(oPropertyInfoDateValue4)


            ' Column 5:  MODOPER
            Dim oPropertyInfoStringValue5 As CALNENIX.API.Core.StringValuePropertyInfo
            oPropertyInfoStringValue5 = New CALNENIX.API.Core.StringValuePropertyInfo()
            With oPropertyInfoStringValue5
                    .Name = "ChangedBy"
                    .ColumnName = "MODOPER"
                    .Type = GetType(String)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Modified by"
                    .Description = "This value property displays the name of the person who last modified the record."
                    .IsValueType = true
                    .MaxLength =  20
                    .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UPPER
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "USER_ID"
            End With
            oSchema.Add(oPropertyInfoStringValue5)


            ' Column 6:  MODDATE
            Dim oPropertyInfoDateValue6 As CALNENIX.API.Core.DateValuePropertyInfo
            oPropertyInfoDateValue6 = New CALNENIX.API.Core.DateValuePropertyInfo()
            With oPropertyInfoDateValue6
                    .Name = "ChangedOn"
                    .ColumnName = "MODDATE"
                    .Type = GetType(Date)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Modified on"
                    .Description = "This value property displays the date the record was last modified."
                    .IsValueType = true
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "datetime"
            End With
            oSchema.Add(oPropertyInfoDateValue6)


            ' Column 7:  CONCURRENCY_ID
            Dim oPropertyInfoLongValue7 As CALNENIX.API.Core.LongValuePropertyInfo
            oPropertyInfoLongValue7 = New CALNENIX.API.Core.LongValuePropertyInfo()
            With oPropertyInfoLongValue7
                    .Name = "ConcurrencyId"
                    .ColumnName = "CONCURRENCY_ID"
                    .Type = GetType(Int64)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Concurrency ID"
                    .Description = "This value property displays the concurrency ID."
                    .IsValueType = true
                    .MinValue = 0
                    ' ConcurrencyId runs from 0 to 999999999999, a twelve-digit upper limit that
                    ' fits easily in Int64.
                    .MaxValue = 999999999999
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "CONCURRENCY_ID"
            End With
            oSchema.Add(oPropertyInfoLongValue7)


            ' Column 8:  SUBMITTED_FLAG
            Dim oPropertyInfoBooleanValue8 As CALNENIX.API.Core.BooleanValuePropertyInfo
            oPropertyInfoBooleanValue8 = New CALNENIX.API.Core.BooleanValuePropertyInfo()
            With oPropertyInfoBooleanValue8
                    .Name = "SubmittedFlag"
                    .ColumnName = "SUBMITTED_FLAG"
                    .Type = GetType(Boolean)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Submitted"
                    .Description = "This value property allows for the setting of the Submitted flag."
                    .IsValueType = true
                    ' SubmittedFlag is the third key part and defaults to False when no value is
                    ' set.
                    .KeyPosition = 3
                    .DefaultValue = False
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "YES_NO"
            End With
            oSchema.Add(oPropertyInfoBooleanValue8)


            ' Column 9:  VALIDATION_CODE
            Dim oPropertyInfoCode9 As CALNENIX.API.Core.CodePropertyInfo
            oPropertyInfoCode9 = New CALNENIX.API.Core.CodePropertyInfo()
            With oPropertyInfoCode9
                    .Name = "ValidationCode"
                    .ColumnName = "VALIDATION_CODE"
                    .IsValueType = true
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
                    .Type = GetType(CALNENIX.API.Core.AppCode)
                    .Caption = "Validation Type"
                    .Description = "Validation Type"
                    ' ValidationCode is a code property and the first key part, which is why Fill
                    ' filters on it first.
                    .KeyPosition = 1
                    .IsRequired = True
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    ' These parameters pass Subsystem META and Type VALIDATION to the code
                    ' property, which scopes the codes it works with.
                    .Parameters.Add(New CALNENIX.API.core.CodeParameter("Subsystem", "META", False))
                    .Parameters.Add(New CALNENIX.API.core.CodeParameter("Type", "VALIDATION", False))
            End With
            oSchema.Add(oPropertyInfoCode9)

            ' The schema is registered only after all nine properties have been added, so the base
            ' class never sees it half built.
            Me.Schemas.Add(oSchema)
        End Sub

        ''' <summary>
        ''' Looks up a public static PropertyDescriptors on the item type resolved through App.
        ''' FlattenHierarchy also finds one declared on a base class.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim oMethod As System.Reflection.MethodInfo
            Dim oType As System.Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.MetaDataInfo.IMetadataValidationDisplay))
            oMethod = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            ' When the item type declares no such method, falls back to the plain TypeDescriptor
            ' property list, which has no fixed order.
            If oMethod Is Nothing Then
                Return TypeDescriptor.GetProperties(oType)
            End If
            ' Calls the static method with no instance and no arguments, then casts its result.
            Return CType(oMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End Function

#End Region

    End Class

#End Region

#Region " MetadataValidationDisplay "

    ''' <summary>
    '''Metadata Validation Display
    ''' </summary>
    <Serializable> _
    <System.ComponentModel.Description("Metadata Validation Display")> _
    Public Class MetadataValidationDisplay
        Inherits CALNENIX.API.Core.BusinessObject

        Implements IMetadataValidationDisplay

#Region " Constructors "

        ''' <summary>
        ''' Creates a new instance of MetadataValidationDisplay.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates a new instance of MetadataValidationDisplay.
        ''' </summary>
        Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection)
            ' Passing a typed Nothing row selects the (Container, Row) base constructor, so the
            ' item starts in its container with no data row.
            MyBase.New(Container, CType(Nothing, System.Data.DataRow))
        End Sub

        ''' <summary>
        ''' Creates a new instance of MetadataValidationDisplay from an existing database row.
        ''' </summary>
        Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor used with the Serializable attribute; it hands the stored
        ''' state to the base class.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Object Overrides "

        ''' <summary>
        ''' Names MetadataValidationDisplays as the collection type that holds these items.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As System.Type
            Get
                Return GetType(MetadataValidationDisplays)
            End Get
        End Property

#End Region

#Region " Values and Variables "

        ''' <summary>
        '''Validation Type
        ''' </summary>
        Public Overridable Property ValidationCode As CALNENIX.API.Core.ICode Implements IMetadataValidationDisplay.ValidationCode
            Get
                ' Every property below reads and writes the base object's value under its schema
                ' property name, converting with CType on the way out.
                Return CType(Getter("ValidationCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("ValidationCode", Value)
            End Set
        End Property
        
        Public Property ValidationCodeString As String Implements IMetadataValidationDisplay.ValidationCodeString
            Get
                ' Reads the ValidationCode entry through the Getter overload that takes True and
                ' casts the result to String.
                Return CType(Getter("ValidationCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' Looks up the text in the list of the current code value, converts the match into
                ' a code object and assigns it through ValidationCode, so the normal Setter path
                ' runs.
                Me.ValidationCode = Me.ValidationCode.List(value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        '''Column Name
        ''' </summary>
        Public Overridable Property ColumnName As String Implements IMetadataValidationDisplay.ColumnName
            Get
                Return CType(Getter("ColumnName"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ColumnName", Value)
            End Set
        End Property
        
        ''' <summary>
        '''Display Order
        ''' </summary>
        Public Overridable Property DisplayOrder As Int32 Implements IMetadataValidationDisplay.DisplayOrder
            Get
                Return CType(Getter("DisplayOrder"), Int32)
            End Get
            Set(ByVal Value As Int32)
                Setter("DisplayOrder", Value)
            End Set
        End Property
        
        ''' <summary>
        '''Added by
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String Implements IMetadataValidationDisplay.AddedBy
            Get
                ' The audit and concurrency values are read-only here, so this class never writes
                ' them.
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property
        
        ''' <summary>
        '''Added on
        ''' </summary>
        Public Overridable ReadOnly Property AddedOn As Date Implements IMetadataValidationDisplay.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property
        
        ''' <summary>
        '''Modified by
        ''' </summary>
        Public Overridable ReadOnly Property ChangedBy As String Implements IMetadataValidationDisplay.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property
        
        ''' <summary>
        '''Modified on
        ''' </summary>
        Public Overridable ReadOnly Property ChangedOn As Date Implements IMetadataValidationDisplay.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property
        
        ''' <summary>
        '''Concurrency ID
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId As Int64 Implements IMetadataValidationDisplay.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Int64)
            End Get
        End Property
        
        ''' <summary>
        '''Submitted
        ''' </summary>
        Public Overridable Property SubmittedFlag As Boolean Implements IMetadataValidationDisplay.SubmittedFlag
            Get
                Return CType(Getter("SubmittedFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("SubmittedFlag", Value)
            End Set
        End Property
        

#End Region

#Region " Methods "

        ''' <summary>
        ''' Gives the item's bindable properties a fixed order. DisplayOrder(8) is an upper bound,
        ''' so the array holds 9 names, which covers all nine schema properties.
        ''' </summary>
        Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim DisplayOrder(8) As String
            DisplayOrder(0) = "ValidationCode"
            DisplayOrder(1) = "ColumnName"
            DisplayOrder(2) = "DisplayOrder"
            DisplayOrder(3) = "AddedBy"
            DisplayOrder(4) = "AddedOn"
            DisplayOrder(5) = "ChangedBy"
            DisplayOrder(6) = "ChangedOn"
            DisplayOrder(7) = "ConcurrencyId"
            DisplayOrder(8) = "SubmittedFlag"

            Dim attributes(0) As Attribute
            attributes(0) = New BindableAttribute(True)

            ' Keeps only the properties that match BindableAttribute(True) on the type registered
            ' for the item interface. Sort then puts them in the array's order, with any unlisted
            ' ones after them alphabetically.
            Dim props As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.MetaDataInfo.IMetadataValidationDisplay)), attributes)
            Return props.Sort(DisplayOrder)
        End Function


#End Region

    End Class

#End Region

End Namespace
