' Holds a list of persona screen-alias items and describes how they map to the PSM_SCREEN_ALIAS
' table. InitializeClass sets the collection name, namespace, and list and item interfaces and
' types. InitializeSchema then reads _ListInterface to name a schema whose entries tie each item
' property to a column, with its limits, defaults and lookups. The typed members wrap
' BusinessObjectCollection: the indexer casts stored items, Fill narrows the filter to one id
' before loading, and Add, AddNew, CreateNew and Remove pass through with
' IPersonaSecurityScreenAlias typing. The shared PropertyDescriptors hands binding code the item
' type's own descriptor list when one exists.
Imports CALNENIX
Imports CALNENIX.API.PersonaSecurityInfo
Imports System.ComponentModel
Imports CALNENIX.API.Core


Namespace PersonaSecurityInfo

    <Serializable(), _
    ListBindable(True), _
       Bindable(True), _
        Description("A collection of Persona Security Screen Alias objects")> _
    Public Class PersonaSecurityScreenAliases
        Inherits BusinessObjectCollection
        Implements IPersonaSecurityScreenAliases

#Region " Business Methods "


#End Region




#Region " Constructors "
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes an organization id and unit id straight to the base collection. Nothing in this
        ''' class checks or stores them itself.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub
        Public Sub New(Name As String, ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

#Region " Usually shared between client and the object "


#End Region

#Region " Server Side Constructors "


#End Region

#Region " Serialization "
        ''' <summary>
        ''' Has the deserialization constructor signature and leaves all restoring to
        ''' BusinessObjectCollection.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#End Region


#Region " ITypedList implementation for Untyped datasets "

#End Region


#Region " Common code to all generated collections "
        ''' <summary>
        ''' Sets the type metadata the rest of the collection reads. InitializeSchema dereferences
        ''' _ListInterface, so this must have run first, or building the schema fails on Nothing.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' A name set before this runs is kept. Only an empty name gets the class name as its
            ' default.
            If Name.Length = 0 Then
                Name = "PersonaSecurityScreenAliases"
            End If
            CALNENIXNamespace = Enumerations.NamespaceEnum.PersonaSecurityInfo
            _ListInterface = GetType(IPersonaSecurityScreenAliases)
            ' The concrete list and item types come from App.GetAPITypeForInterface rather than
            ' GetType on these classes, so the collection uses whatever type that call maps each
            ' interface to.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IPersonaSecurityScreenAlias)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub
#End Region

#Region " IList Implementation "


#End Region


#Region " Typed List Implementation "
#Region " Indexer "

        ''' <summary>
        ''' An out-of-range index returns Nothing instead of throwing. With three items, indexes 0
        ''' to 2 return items, while -1 and 3 return Nothing. And does not short-circuit, so both
        ''' comparisons are always evaluated, which is harmless here.
        ''' </summary>
        Default Public ReadOnly Property Item(nIndex As Integer) As IPersonaSecurityScreenAlias _
               Implements IPersonaSecurityScreenAliases.Item
            Get
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return CType(MyBase.Item(nIndex), IPersonaSecurityScreenAlias)
                Else
                    Return Nothing
                End If
            End Get
        End Property

#End Region

#Region " Server side Filling "

        Public Overridable Overloads Sub Fill(PersonaSecurityScreenAliasId As Long)
            ' Reset comes first so that earlier criteria on Filter are cleared before the id
            ' condition is added and the parameterless Fill runs.
            Filter.Reset()
            Filter.Add("PersonaSecurityScreenAliasId", PersonaSecurityScreenAliasId)
            Fill()
        End Sub

#End Region

#Region " Add, New and Remove Methods "

        Public Overloads Function Add(Item As IPersonaSecurityScreenAlias) As Int32 _
               Implements IPersonaSecurityScreenAliases.Add
            MyBase.Add(Item)
            ' Reports Count - 1, the last position, as the new item's index. Adding to a
            ' collection of four items returns 4.
            Return Count - 1
        End Function
        Public Overloads Function AddNew() As IPersonaSecurityScreenAlias _
               Implements IPersonaSecurityScreenAliases.AddNew
            Return CType(MyBase.AddNew(), IPersonaSecurityScreenAlias)
        End Function

        Public Overloads Function CreateNew() As IPersonaSecurityScreenAlias _
               Implements IPersonaSecurityScreenAliases.CreateNew
            ' Builds the item with BaseCreateNew and flags it as new before returning it typed.
            ' AddNew goes through the base AddNew instead.
            Dim o As IBusinessObject = MyBase.BaseCreateNew
            o.IsNewObjectFlag = True
            Return CType(o, IPersonaSecurityScreenAlias)
        End Function

        Public Overloads Sub Remove(Item As IPersonaSecurityScreenAlias) _
               Implements IPersonaSecurityScreenAliases.Remove
            MyBase.Remove(Item)
        End Sub

#End Region

#End Region

#Region " Schema "
        ''' <summary>
        ''' Builds the collection's single schema, named after the list interface's full name. It
        ''' maps each item property onto a column of PSM_SCREEN_ALIAS, which is stored as a table.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim mySchema As Core.ISchema = New Core.Schema
            mySchema.Name = Me._ListInterface.FullName
            mySchema.ItemCaption = "Persona Security Screen Alias"
            mySchema.TableName = "PSM_SCREEN_ALIAS"
            mySchema.UsePrimarySearchGroup = "False"
            mySchema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.TABLE
            ' Each commented row gives a column's name, database type and size. Most rows end with
            ' the same TypeRef set on the matching property below, such as ORG for ORG_ID and
            ' USER_ID for ADDOPER.
            With mySchema
                'PSM_SCREEN_ALIAS_ID,NUMBER,22,"0",Y,Y,Y,Y,Y,,,
                'ORG_ID,VARCHAR2,8,,Y,Y,Y,Y,Y,,,"ORG"
                'ORG_UNIT_ID,VARCHAR2,8,,Y,Y,Y,Y,Y,,,"ORG"
                'PERSONA_CODE,VARCHAR2,30,"IES",Y,Y,Y,,,,,"PERSONA"
                'ORIGINAL_SCREEN_NAME,VARCHAR2,120,,Y,Y,Y,,,,,"APPLICATION_CODE_MEDIUM"
                'SCREEN_TO_OPEN,VARCHAR2,120,,Y,Y,Y,,,,,"APPLICATION_CODE_MEDIUM"
                'ACTIVE_FLAG,VARCHAR2,1,,,Y,,,,,,"YES_NO"
                'ADDOPER,VARCHAR2,20,,Y,Y,,,,,,"USER_ID"
                'ADDDATE,DATE,7,,Y,Y,,,,,,"datetime"
                'MODOPER,VARCHAR2,20,,Y,,,,,,,"USER_ID"
                'MODDATE,DATE,7,,,,,,,,,"datetime"
                'CONCURRENCY_ID,NUMBER,22,"0",Y,Y,Y,Y,,,,"CONCURRENCY_ID"

                '----- Property : PersonaSecurityScreenAliasId
                Dim PersonaSecurityScreenAliasId As New Core.LongValuePropertyInfo
                With PersonaSecurityScreenAliasId
                    .Name = "PersonaSecurityScreenAliasId"
                    .ColumnName = "PSM_SCREEN_ALIAS_ID"
                    .Type = GetType(Long)
                    .PropertyType = Enumerations.PropertyTypeEnum.NORMAL
                    .Caption = "Persona Security Screen Alias Id"
                    .Description = "Persona Security Screen Alias Id"
                    .IsValueType = True
                    ' The id is key position 1. It is flagged as auto-numbered and generated up
                    ' front, is required, and becomes read-only on update.
                    .IsAutoNumbered = True
                    .IsNumberGeneratedUpfront = True
                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True
                    .KeyPosition = 1
                    ' The limits allow twelve digits on either side of zero. For example,
                    ' 999999999999 is within MaxValue while 1000000000000 is above it, and both
                    ' limits sit well inside Long's range.
                    .MinValue = -999999999999L
                    .MaxValue = 999999999999L
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "NUMERIC_ID"
                End With
                mySchema.Add(PersonaSecurityScreenAliasId)

                '----- Property : OrganizationId
                Dim OrganizationId As New Core.StringValuePropertyInfo
                With OrganizationId
                    .Name = "OrganizationId"
                    .ColumnName = "ORG_ID"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.NORMAL
                    .Caption = "Organization Id"
                    .Description = "Organization Id"
                    .IsValueType = True
                    .IsRequired = True
                    ' Eight characters matches the VARCHAR2 size of 8 in the ORG_ID row. Values
                    ' are marked for full uppercase, and the unit id below follows the same rule.
                    .MaxLength = 8
                    .Capitalization = Enumerations.CapitalizationRuleEnum.ALL_UPPERCASE
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "ORG"
                End With
                mySchema.Add(OrganizationId)

                '----- Property : OrganizationUnitId
                Dim OrganizationUnitId As New Core.StringValuePropertyInfo
                With OrganizationUnitId
                    .Name = "OrganizationUnitId"
                    .ColumnName = "ORG_UNIT_ID"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.NORMAL
                    .Caption = "Organization Unit Id"
                    .Description = "Organization Unit Id"
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 8
                    .Capitalization = Enumerations.CapitalizationRuleEnum.ALL_UPPERCASE
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "ORG"
                End With
                mySchema.Add(OrganizationUnitId)

                '----- Property : OriginalScreenName
                Dim OriginalScreenName As New Core.StringValuePropertyInfo
                With OriginalScreenName
                    .Name = "OriginalScreenName"
                    .ColumnName = "ORIGINAL_SCREEN_NAME"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.NORMAL
                    .Caption = "Original Screen Name"
                    .Description = "Original Screen Name"
                    .IsValueType = True
                    .IsRequired = True
                    ' 120 characters matches the screen-name column rows. Both screen fields are
                    ' flagged for advanced search, and no other property here is.
                    .MaxLength = 120
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "APPLICATION_CODE_MEDIUM"
                    .IsAvailableforAdvancedSearch = True
                End With
                mySchema.Add(OriginalScreenName)

                '----- Property : ScreenToOpen
                Dim ScreenToOpen As New Core.StringValuePropertyInfo
                With ScreenToOpen
                    .Name = "ScreenToOpen"
                    .ColumnName = "SCREEN_TO_OPEN"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.NORMAL
                    .Caption = "Screen To Open"
                    .Description = "Screen To Open"
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 120
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "APPLICATION_CODE_MEDIUM"
                    .IsAvailableforAdvancedSearch = True
                End With
                mySchema.Add(ScreenToOpen)

                '----- Property : ActiveFlag
                Dim ActiveFlag As New Core.BooleanValuePropertyInfo
                With ActiveFlag
                    .Name = "ActiveFlag"
                    .ColumnName = "ACTIVE_FLAG"
                    .Type = GetType(Boolean)
                    .PropertyType = Enumerations.PropertyTypeEnum.NORMAL
                    .Caption = "Active"
                    .Description = "Active"
                    .IsValueType = True
                    ' Defaults to True, while its column row describes a one-character VARCHAR2 of
                    ' type YES_NO, so the stored form differs from the Boolean property.
                    .DefaultValue = True
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "YES_NO"
                End With
                mySchema.Add(ActiveFlag)

                '----- Property : AddedBy
                Dim AddedBy As New Core.StringValuePropertyInfo
                With AddedBy
                    .Name = "AddedBy"
                    .ColumnName = "ADDOPER"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.NORMAL
                    .Caption = "Added By"
                    .Description = "Added By"
                    .IsValueType = True
                    ' Required, with a 20-character uppercase limit. ChangedBy and ChangedOn below
                    ' are left optional.
                    .IsRequired = True
                    .MaxLength = 20
                    .Capitalization = Enumerations.CapitalizationRuleEnum.ALL_UPPERCASE
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "USER_ID"
                End With
                mySchema.Add(AddedBy)

                '----- Property : AddedOn
                Dim AddedOn As New Core.DateValuePropertyInfo
                With AddedOn
                    .Name = "AddedOn"
                    .ColumnName = "ADDDATE"
                    .Type = GetType(Date)
                    .PropertyType = Enumerations.PropertyTypeEnum.NORMAL
                    .Caption = "Added On"
                    .Description = "Added On"
                    .IsValueType = True
                    .IsRequired = True
                    ' Date.Today.Date is evaluated once, when this schema is built, so the default
                    ' is that day at midnight. A schema built on one day keeps that date as its
                    ' default afterwards.
                    .DefaultValue = Date.Today.Date
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "datetime"
                End With
                mySchema.Add(AddedOn)

                '----- Property : ChangedBy
                Dim ChangedBy As New Core.StringValuePropertyInfo
                With ChangedBy
                    .Name = "ChangedBy"
                    .ColumnName = "MODOPER"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.NORMAL
                    .Caption = "Changed By"
                    .Description = "Changed By"
                    .IsValueType = True
                    .MaxLength = 20
                    .Capitalization = Enumerations.CapitalizationRuleEnum.ALL_UPPERCASE
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "USER_ID"
                End With
                mySchema.Add(ChangedBy)

                '----- Property : ChangedOn
                Dim ChangedOn As New Core.DateValuePropertyInfo
                With ChangedOn
                    .Name = "ChangedOn"
                    .ColumnName = "MODDATE"
                    .Type = GetType(Date)
                    .PropertyType = Enumerations.PropertyTypeEnum.NORMAL
                    .Caption = "Changed On"
                    .Description = "Changed On"
                    .IsValueType = True
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "datetime"
                End With
                mySchema.Add(ChangedOn)

                '----- Property : ConcurrencyId
                Dim ConcurrencyId As New Core.LongValuePropertyInfo
                With ConcurrencyId
                    .Name = "ConcurrencyId"
                    .ColumnName = "CONCURRENCY_ID"
                    .Type = GetType(Long)
                    .PropertyType = Enumerations.PropertyTypeEnum.NORMAL
                    .Caption = "Concurrency Id"
                    .Description = "Concurrency Id"
                    .IsValueType = True
                    .IsRequired = True
                    ' Starts at 0 and uses the same twelve-digit limits as the key.
                    .DefaultValue = 0
                    .MinValue = -999999999999L
                    .MaxValue = 999999999999L
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "CONCURRENCY_ID"
                End With
                mySchema.Add(ConcurrencyId)

                '----- Property : PersonaCode
                Dim PersonaCode As New Core.CodePropertyInfo
                ' Added last, although its column comes fourth in the row comments. It is a CODE
                ' property typed as PersonaLookup, loaded with search-criteria priority, and
                ' carries a Type parameter of PERSONA matching the PERSONA_CODE row.
                With PersonaCode
                    .Name = "PersonaCode"
                    .ColumnName = "PERSONA_CODE"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.CODE
                    .Type = GetType(PersonaLookup)
                    .Caption = "Persona"
                    .Description = "Persona"
                    .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.SEARCH_CRITERIA
                    .IsRequired = True
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .Parameters.Add(New CodeParameter("Type", "PERSONA", False))
                End With
                mySchema.Add(PersonaCode)


            End With
            ' The schema joins Schemas only after every property entry is in place.
            Schemas.Add(mySchema)
        End Sub
#End Region

        ''' <summary>
        ''' Looks on the resolved item type for a public shared PropertyDescriptors method, with
        ''' FlattenHierarchy so inherited shared methods count. It invokes the method with no target
        ''' and no arguments. When the resolved type is PersonaSecurityScreenAlias, the result is
        ''' that class's sorted bindable list.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim ot As Type = App.GetAPITypeForInterface(GetType(IPersonaSecurityScreenAlias))
            Dim pi As System.Reflection.MethodInfo = _
                        ot.GetMethod("PropertyDescriptors", _
                        System.Reflection.BindingFlags.Static Or _
                        System.Reflection.BindingFlags.Public Or _
                        System.Reflection.BindingFlags.FlattenHierarchy)
            If pi Is Nothing Then
                ' A type without such a method falls back to TypeDescriptor.GetProperties, which
                ' gives its properties without the fixed order or the Bindable filter.
                Return System.ComponentModel.TypeDescriptor.GetProperties(ot)
            Else
                Return CType(pi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function


    End Class
End Namespace
