' Defines a bindable collection of fund-raising event team view rows read from the
' FND_EVENT_TEAM_VW view. InitializeClass names the list and resolves its list and item types
' through App. InitializeSchema maps each view column to a property; both are Protected Overrides,
' so the base class decides when they run. Fill builds a two-key filter and leaves loading to the
' base. The typed Item, Add, AddNew, CreateNew and Remove members wrap the base versions with
' casts to IFundRaisingEventTeamView, and PropertyDescriptors uses reflection to defer to the item
' type's own descriptor method.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo

    ''' <summary>
    ''' The Bindable and ListBindable attributes expose the collection to data-binding designers,
    ''' and Serializable pairs with the serialization constructor below.
    ''' </summary>
    <Serializable(), Bindable(True), Description("A collection of Fund Raising Event Team View objects"), ListBindable(True)> _
    Public Class FundRaisingEventTeamViewList
         Inherits BusinessObjectCollection
         Implements IFundRaisingEventTeamViewList

        ' PUBLIC CONSTRUCTORS

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' Forwards the organization and unit ids to the base; this class keeps no copy of
            ' them.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

		' Serialization constructor for NET remoting
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Protected Overrides Sub InitializeClass()
            ' Only an empty Name is replaced, so a name given through a constructor survives. Name
            ' must not be Nothing at this point, because Length on Nothing throws
            ' NullReferenceException.
            If Name.Length = 0 Then
                Name = "FundRaisingEventTeamViewList" ' /*--{x-----}--*/
            End If
            CALNENIXNamespace = NamespaceEnum.FundRaisingInfo
            _ListInterface = GetType(IFundRaisingEventTeamViewList)
            ' The concrete list and item types are looked up at run time from the interfaces
            ' rather than named directly. The item type found here is what the typed casts below
            ' must match.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IFundRaisingEventTeamView)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

        ' PUBLIC INDEXER

        Public Overloads ReadOnly Property Item( ByVal nIndex As Integer ) As IFundRaisingEventTeamView Implements IFundRaisingEventTeamViewList.Item
            Get
                ' Out-of-range indexes return Nothing instead of throwing. With 3 items, indexes 0
                ' to 2 return items, while -1 or 3 return Nothing. And does not short-circuit, but
                ' both comparisons are harmless to evaluate.
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return CType(MyBase.Item(nIndex),IFundRaisingEventTeamView)
                End If
                Return Nothing
            End Get
        End Property

        ' PUBLIC METHODS

        Public Overridable Shadows Sub Fill (ByVal FundRaisingEventDetailId As Long, ByVal FundRaisingEventTeamId As Long)
            ' Shadows hides the base Fill overloads by name. Reset comes first so criteria from an
            ' earlier Fill do not combine with the new ones. The two filter keys are the schema's
            ' KeyPosition 1 and 2 properties.
            Filter.Reset()
            Filter.Add ("FundRaisingEventTeamId", FundRaisingEventTeamId)
            Filter.Add ("FundRaisingEventDetailId", FundRaisingEventDetailId)
            MyBase.Fill()
        End Sub

        Public Overloads Function Add( ByVal Item as IFundRaisingEventTeamView ) As Integer Implements IFundRaisingEventTeamViewList.Add
            MyBase.Add(Item)
            ' Assumes the base appends the item at the end. For example, adding to a 2-item list
            ' returns index 2.
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Create a new object in the collection.
        ''' </summary>
        Public Overloads Function AddNew() As IFundRaisingEventTeamView Implements IFundRaisingEventTeamViewList.AddNew
            Return CType(MyBase.AddNew(),IFundRaisingEventTeamView)
        End Function

        Public Overloads Function CreateNew() As IFundRaisingEventTeamView Implements IFundRaisingEventTeamViewList.CreateNew
            Dim bo As IBusinessObject = MyBase.BaseCreateNew
            ' Builds the object through BaseCreateNew and marks it new before returning it. Unlike
            ' AddNew, this method makes no Add call of its own.
            bo.IsNewObjectFlag = True
            Return CType(bo, IFundRaisingEventTeamView)
        End Function

        Public Overloads Sub Remove( ByVal Item as IFundRaisingEventTeamView )
            MyBase.Remove(Item)
        End Sub

        ' PROTECTED METHODS

		''' <summary>
		''' Initialize the Schema for this object.
		''' </summary>
		Protected Overrides Sub InitializeSchema()

			' Create a new Schema object
			Dim objSchema As ISchema = New Schema()

			' Set object properties
			objSchema.Name = _ListInterface.FullName
			objSchema.ItemCaption = "Fund Raising Event Team View" ' /*--{x-----}--*/
			' Rows come from this database view. DatabaseObjectType View, set below, marks the
			' source as a view rather than a table.
			objSchema.TableName = "FND_EVENT_TEAM_VW"
            objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View ' /*--{x-----}--*/

			' Properties
			Dim prp As IPropertyInfo

			prp = New LongValuePropertyInfo
			With CType(prp, LongValuePropertyInfo)
				.Name = "FundRaisingEventTeamId" ' /*--{x-----}--*/
				.ColumnName = "FND_EVENT_TEAM_ID" ' /*--{x-----}--*/
				.Type = GetType(Long) ' /*--{x-----}--*/
				.PropertyType = PropertyTypeEnum.NormalProperty ' /*--{x-----}--*/
				.Caption = "Fund Raising Event Team Id" ' /*--{x-----}--*/
				.Description = "Fund Raising Event Team Id" ' /*--{x-----}--*/
				.IsValueType = True ' /*--{x-----}--*/
                .IsRequired = True ' /*--{x-----}--*/
				' KeyPosition 2 makes the team id the second key part, after
				' FundRaisingEventDetailId.
				.KeyPosition = 2 ' /*--{x-----}--*/
				' Allows negative values down to -999999999999, unlike the detail id, whose
				' MinValue is 0. Both cap at twelve nines.
				.MinValue = -999999999999 ' /*--{x-----}--*/
				.MaxValue = 999999999999 ' /*--{x-----}--*/
				.AccessModifier = AccessModifiers.Protected  ' /*--{x-----}--*/
				.TypeRef = "BIGINT" ' /*--{x-----}--*/
			End With
			objSchema.Add(prp)


			prp = New StringValuePropertyInfo
			With CType(prp, StringValuePropertyInfo)
				.Name = "TeamName" ' /*--{x-----}--*/
				.ColumnName = "TEAM_NAME" ' /*--{x-----}--*/
				.Type = GetType(String) ' /*--{x-----}--*/
				.PropertyType = PropertyTypeEnum.NormalProperty ' /*--{x-----}--*/
				.Caption = "Team Name" ' /*--{x-----}--*/
				.Description = "Team Name" ' /*--{x-----}--*/
				.IsValueType = True ' /*--{x-----}--*/
				.IsRequired = True ' /*--{x-----}--*/
				' MaxLength 50 matches LinkedCompanyName; both use the MEDIUM_DESCRIPTION TypeRef.
				.MaxLength = 50 ' /*--{x-----}--*/
				.AccessModifier = AccessModifiers.Protected  ' /*--{x-----}--*/
				.TypeRef = "MEDIUM_DESCRIPTION" ' /*--{x-----}--*/
			End With
			objSchema.Add(prp)


			prp = New StringValuePropertyInfo
			With CType(prp, StringValuePropertyInfo)
				.Name = "LinkedCompanyMasterCustomerId" ' /*--{x-----}--*/
				.ColumnName = "LINKED_COMPANY_MAST_CUST_ID" ' /*--{x-----}--*/
				.Type = GetType(String) ' /*--{x-----}--*/
				.PropertyType = PropertyTypeEnum.NormalProperty ' /*--{x-----}--*/
				.Caption = "Linked Company Master Customer Id" ' /*--{x-----}--*/
				.Description = "Linked Company Master Customer Id" ' /*--{x-----}--*/
				.IsValueType = True ' /*--{x-----}--*/
				' The maximum length comes from a runtime parameter instead of a constant, so it
				' follows the configured customer id length. CType converts that parameter to
				' Integer.
				.MaxLength = CType(App.ApplicationRuntimeParameters.CustomerIDLength,Integer) ' /*--{x-----}--*/
				.Capitalization = CapitalizationRuleEnum.UCase ' /*--{x-----}--*/
				' Values are set to upper case and padded on the leading side with the character
				' '0', using an empty prefix.
				.PaddingDirection = StringPaddingDirectionEnum.Leading ' /*--{x-----}--*/
				.PaddingCharacter = "0"c ' /*--{x-----}--*/
				.PaddingPrefix = "" ' /*--{x-----}--*/
				.AccessModifier = AccessModifiers.Protected  ' /*--{x-----}--*/
				.TypeRef = "CUSTOMER_ID" ' /*--{x-----}--*/
			End With
			objSchema.Add(prp)


			prp = New IntegerValuePropertyInfo
			With CType(prp, IntegerValuePropertyInfo)
				.Name = "LinkedCompanySubCustomerId" ' /*--{x-----}--*/
				.ColumnName = "LINKED_COMPANY_SUB_CUST_ID" ' /*--{x-----}--*/
				.Type = GetType(Integer) ' /*--{x-----}--*/
				.PropertyType = PropertyTypeEnum.NormalProperty ' /*--{x-----}--*/
				.Caption = "Linked Company Sub Customer Id" ' /*--{x-----}--*/
				.Description = "Linked Company Sub Customer Id" ' /*--{x-----}--*/
				.IsValueType = True ' /*--{x-----}--*/
				' The range -999 to 999 keeps the sub customer id within three digits of either
				' sign.
				.MinValue = -999 ' /*--{x-----}--*/
				.MaxValue = 999 ' /*--{x-----}--*/
				.AccessModifier = AccessModifiers.Protected  ' /*--{x-----}--*/
				.TypeRef = "SUB_SEQUENCE" ' /*--{x-----}--*/
			End With
			objSchema.Add(prp)


			prp = New StringValuePropertyInfo
			With CType(prp, StringValuePropertyInfo)
				.Name = "LinkedCompanyName" ' /*--{x-----}--*/
				.ColumnName = "LINKED_COMPANY_NAME" ' /*--{x-----}--*/
				.Type = GetType(String) ' /*--{x-----}--*/
				.PropertyType = PropertyTypeEnum.NormalProperty ' /*--{x-----}--*/
				.Caption = "Linked Company Name" ' /*--{x-----}--*/
				.Description = "Linked Company Name" ' /*--{x-----}--*/
				.IsValueType = True ' /*--{x-----}--*/
				.MaxLength = 50 ' /*--{x-----}--*/
				.AccessModifier = AccessModifiers.Protected  ' /*--{x-----}--*/
				.TypeRef = "MEDIUM_DESCRIPTION" ' /*--{x-----}--*/
			End With
			objSchema.Add(prp)


			prp = New LongValuePropertyInfo
			With CType(prp, LongValuePropertyInfo)
				.Name = "FundRaisingEventDetailId" ' /*--{x-----}--*/
				.ColumnName = "FND_EVENT_DETAIL_ID" ' /*--{x-----}--*/
				.Type = GetType(Long) ' /*--{x-----}--*/
				.PropertyType = PropertyTypeEnum.NormalProperty ' /*--{x-----}--*/
				.Caption = "Fund Raising Event Detail Id" ' /*--{x-----}--*/
				.Description = "Fund Raising Event Detail Id" ' /*--{x-----}--*/
				.IsValueType = True ' /*--{x-----}--*/
                .IsRequired = True ' /*--{x-----}--*/
				' KeyPosition 1 makes the detail id the first key part. Fill filters on it
				' together with the team id.
				.KeyPosition = 1 ' /*--{x-----}--*/
				.MinValue = 0 ' /*--{x-----}--*/
				.MaxValue = 999999999999 ' /*--{x-----}--*/
				.AccessModifier = AccessModifiers.Protected  ' /*--{x-----}--*/
				.TypeRef = "NUMERIC_ID" ' /*--{x-----}--*/
			End With
			objSchema.Add(prp)


			' Code property whose Type is AppCode, with its Type parameter set to TEAM_TYPE. The
			' view item's TeamTypeCode and TeamTypeCodeString both read this field.
			prp = New CodePropertyInfo
			With CType(prp, CodePropertyInfo)
				.Name = "TeamTypeCode" ' /*--{x-----}--*/
				.ColumnName = "TEAM_TYPE_CODE" ' /*--{x-----}--*/
				.IsValueType = True ' /*--{x-----}--*/
				.PropertyType = PropertyTypeEnum.CodeProperty ' /*--{x-----}--*/
				.Type = GetType(AppCode) ' /*--{x-----}--*/
				.Caption = "Team Type Code" ' /*--{x-----}--*/
				.Description = "Team Type Code" ' /*--{x-----}--*/
				.IsRequired = True ' /*--{x-----}--*/
				.AccessModifier = AccessModifiers.Protected  ' /*--{x-----}--*/
				.Parameters.Add(New CodeParameter("Type", "TEAM_TYPE", False)) ' /*--{x-----}--*/
			End With
			objSchema.Add(prp)


			' Add Schema to Schema(s) collection
			Schemas.Add(objSchema)

		End Sub

        ' PUBLIC CLASS METHODS

        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

            Const METHOD_NAME As String = "PropertyDescriptors"
            Dim method As Reflection.MethodInfo
            Dim TypeReference As Type = App.GetAPITypeForInterface(GetType(IFundRaisingEventTeamView))
            ' Searches the concrete item type for a public shared PropertyDescriptors, including
            ' shared methods declared on its base classes, because of FlattenHierarchy.
            method = TypeReference.GetMethod(METHOD_NAME, Reflection.BindingFlags.Static Or _
                                             Reflection.BindingFlags.Public Or _
                                             Reflection.BindingFlags.FlattenHierarchy)

            If method Is Nothing Then
                ' Without such a method, TypeDescriptor.GetProperties returns the type's
                ' properties without the Bindable filter or a fixed order.
                Return TypeDescriptor.GetProperties(TypeReference)
            Else
                ' The method is shared, so it is invoked with no instance and no arguments. This
                ' lets the item type's own filtering and name order apply to the list.
                Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If

        End Function

    End Class

End Namespace
