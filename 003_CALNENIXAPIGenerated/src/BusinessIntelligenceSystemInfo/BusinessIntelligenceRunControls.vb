' Holds a list of business intelligence run control records and describes how they map to the
' BIS_RUN_CONTROL table. InitializeClass names the list, sets its namespace and resolves the list
' and item types from their interfaces through App. InitializeSchema then builds the column map
' and reads _ListInterface for the schema name, so the class setup has to run first. Fill with a
' control key narrows the base filter to one key before loading. The typed Add, AddNew, CreateNew,
' Remove and the indexer wrap the base collection members with casts to
' IBusinessIntelligenceRunControl.
Imports System.Runtime.Serialization
Imports System.ComponentModel

Imports CALNENIX.API.Core
Imports CALNENIX.API.BusinessIntelligenceSystemInfo
Imports CALNENIX.Enumerations

Namespace BusinessIntelligenceSystemInfo

    ''' <summary>
    ''' ListBindable and Bindable mark the collection for data-binding use, and Serializable pairs
    ''' with the SerializationInfo constructor.
    ''' </summary>
    <Serializable, _
    ListBindable(True), _
    Description("A collection of Business Intelligence System Run Control objects"), _
    Bindable(True)> _
    Public Class BusinessIntelligenceRunControls
        Inherits BusinessObjectCollection
        Implements IBusinessIntelligenceRunControls

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Scopes the collection to an organization and unit, both passed unchanged to the base.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Creates a named child collection under a parent object.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor; the parameter types must stay as they are, and the base
        ''' restores the state.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " InitializeClass "

        ''' <summary>
        ''' Keeps a name already given by a constructor and falls back to the class name only when
        ''' it is empty, then records the interfaces and the concrete types App maps them to, which
        ''' InitializeSchema and PropertyDescriptors depend on.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            If Me.Name.Length = 0 Then
                Me.Name = "BusinessIntelligenceRunControls"
            End If
            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.BusinessIntelligenceSystemInfo
            _ListInterface = GetType(IBusinessIntelligenceRunControls)
            _ListType = App.GetAPITypeForInterface(Me._ListInterface)
            _ItemInterface = GetType(IBusinessIntelligenceRunControl)
            _ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
        End Sub

#End Region

#Region " Properties "

        ''' <summary>
        ''' Returns Nothing instead of throwing when the index is out of range: with three items,
        ''' indexes 0 to 2 return items, while 3 or -1 return Nothing, so callers need to check for
        ''' Nothing.
        ''' </summary>
        Default Public ReadOnly Property Item(nIndex As Integer) As IBusinessIntelligenceRunControl
            Get
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return CType(MyBase.Item(nIndex), IBusinessIntelligenceRunControl)
                End If
                Return Nothing
            End Get
        End Property

#End Region

#Region " Collection Methods "

        ''' <summary>
        ''' Loads only rows whose ControlKey equals the argument. Reset comes first so that filters
        ''' left from an earlier Fill do not combine with this one; the key is passed as text, so 42
        ''' becomes "42".
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal ControlKey As Long)

            Filter.Reset()
            Filter.Add("ControlKey", CStr(ControlKey))
            Fill()

        End Sub

        ''' <summary>
        ''' After the base add, returns Count - 1 as the new item's position; for example, 2 when
        ''' the list held two items before.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As IBusinessIntelligenceRunControl) As Integer Implements IBusinessIntelligenceRunControls.Add

            MyBase.Add(CType(Item, IBusinessObject))

            Return Me.Count - 1

        End Function

        ''' <summary>
        ''' Typed wrapper over the base AddNew; CType throws if the base returns an object that is
        ''' not an IBusinessIntelligenceRunControl.
        ''' </summary>
        Public Overloads Function AddNew() As IBusinessIntelligenceRunControl Implements IBusinessIntelligenceRunControls.AddNew

            Return CType(MyBase.AddNew(), IBusinessIntelligenceRunControl)

        End Function

        ''' <summary>
        ''' Unlike AddNew, goes through BaseCreateNew and then sets IsNewObjectFlag on the result
        ''' before returning it typed.
        ''' </summary>
        Public Overloads Function CreateNew() As IBusinessIntelligenceRunControl Implements IBusinessIntelligenceRunControls.CreateNew

            Dim item As IBusinessObject = MyBase.BaseCreateNew()

            item.IsNewObjectFlag = True

            Return CType(item, IBusinessIntelligenceRunControl)

        End Function

        Public Overloads Sub Remove(ByVal Item As IBusinessIntelligenceRunControl) Implements IBusinessIntelligenceRunControls.Remove

            MyBase.Remove(CType(Item, IBusinessObject))

        End Sub

#End Region

#Region " Schema "

        ''' <summary>
        ''' Builds one schema for the BIS_RUN_CONTROL table and registers it in Schemas. Its name is
        ''' the full name of _ListInterface, so InitializeClass must have set that field already, or
        ''' FullName throws on Nothing.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
			Dim schema As ISchema = New Schema
			schema.Name = _ListInterface.FullName
			schema.ItemCaption = "Business Intelligence System Run Control"
			schema.TableName = "BIS_RUN_CONTROL"
			schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
			
			' ControlKey is the only property given a KeyPosition, which makes it the sole key
			' column here; its values must fall in the range 0 to 999999999999.
			Dim propcontrolkey As New LongValuePropertyInfo
			With propcontrolkey
				.Name = "ControlKey"
				.ColumnName = "CONTROL_KEY"
				.Type = GetType(Long)
				.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
				.Caption = "Control Key"
				.Description = "Control Key"
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 1
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "NUMERIC_ID"
			End With
			schema.Add(propcontrolkey)
			
			' LastRefresh and CurrentDate are both required, read-only on update and searchable;
			' CurrentDate maps to the CURRENT_DATETIME column, so its property and column names
			' differ.
			Dim proplastrefresh As New DateValuePropertyInfo
			With proplastrefresh
				.Name = "LastRefresh"
				.ColumnName = "LAST_REFRESH"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
				.Caption = "Last Refresh"
				.Description = "Last Refresh"
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"
				.IsAvailableforAdvancedSearch = True
			End With
			schema.Add(proplastrefresh)
			
			Dim propcurrentdate As New DateValuePropertyInfo
			With propcurrentdate
				.Name = "CurrentDate"
				.ColumnName = "CURRENT_DATETIME"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
				.Caption = "Current Date"
				.Description = "Current Date"
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"
				.IsAvailableforAdvancedSearch = True
			End With
			schema.Add(propcurrentdate)
			
			' Comments is optional, since IsRequired is not set, and is capped at 255 characters.
			Dim propcomments As New StringValuePropertyInfo
			With propcomments
				.Name = "Comments"
				.ColumnName = "COMMENTS"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
				.Caption = "Comments"
				.Description = "Comments"
				.IsValueType = True
				.MaxLength = 255
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "LONG_DESCRIPTION"
			End With
			schema.Add(propcomments)
			
			' NextFullRefresh is optional and stays editable on update, unlike the other two
			' refresh dates.
			Dim propnextfullrefresh As New DateValuePropertyInfo
			With propnextfullrefresh
				.Name = "NextFullRefresh"
				.ColumnName = "NEXT_FULL_REFRESH"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
				.Caption = "Next Full Refresh"
				.Description = "Next Full Refresh"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			schema.Add(propnextfullrefresh)
			
			' The audit columns use the short names ADDOPER, ADDDATE, MODOPER and MODDATE; user
			' ids are capped at 20 characters and upper-cased, and only the added pair is
			' required.
			Dim propaddoper As New StringValuePropertyInfo
			With propaddoper
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
				.Caption = "Added By"
				.Description = "Added By"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			schema.Add(propaddoper)
			
			Dim propadddate As New DateValuePropertyInfo
			With propadddate
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
				.Caption = "Added On"
				.Description = "Added On"
				.IsValueType = True
				.IsRequired = True
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			schema.Add(propadddate)
			
			Dim propmodoper As New StringValuePropertyInfo
			With propmodoper
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
				.Caption = "Changed By"
				.Description = "Changed By"
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			schema.Add(propmodoper)
			
			Dim propmoddate As New DateValuePropertyInfo
			With propmoddate
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
				.Caption = "Changed On"
				.Description = "Changed On"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			schema.Add(propmoddate)
			
			' Required, defaults to 0 and shares ControlKey's range of 0 to 999999999999.
			Dim propconcurrencyid As New LongValuePropertyInfo
			With propconcurrencyid
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
				.Caption = "Concurrency Id"
				.Description = "Concurrency Id"
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 0
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "CONCURRENCY_ID"
			End With
			schema.Add(propconcurrencyid)
			
			' Code properties hold a Core.AppCode value; the Type and Subsystem parameters name
			' the code type, here RUN_STATUS, and the subsystem BIS that the value belongs to.
			Dim proprunstatus As New CodePropertyInfo
			With proprunstatus
				.Name = "RunStatus"
				.ColumnName = "RUN_STATUS"
				.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
				.Type = GetType(Core.AppCode)
				.Caption = "Run Status"
				.Description = "Run Status"
				.IsReadOnly.OnUpdate = True
				.IsAvailableforAdvancedSearch = True
				.AccessModifier = AccessModifiers.Public
				.Parameters.Add(New Core.CodeParameter("Type", "RUN_STATUS", False))
				.Parameters.Add(New Core.CodeParameter("Subsystem", "BIS", False))
			End With
			schema.Add(proprunstatus)
			
			' Follows the same pattern with REFRESH_INTERVAL codes, but it stays editable on
			' update and is not offered for advanced search.
			Dim propfullrefreshinterval As New CodePropertyInfo
			With propfullrefreshinterval
				.Name = "FullRefreshInterval"
				.ColumnName = "FULL_REFRESH_INTERVAL"
				.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
				.Type = GetType(Core.AppCode)
				.Caption = "Full Refresh Interval"
				.Description = "Full Refresh Interval"
				.AccessModifier = AccessModifiers.Public
				.Parameters.Add(New Core.CodeParameter("Type", "REFRESH_INTERVAL", False))
				.Parameters.Add(New Core.CodeParameter("Subsystem", "BIS", False))
			End With
			schema.Add(propfullrefreshinterval)
			
			Me.Schemas.Add(schema)
		End Sub

#End Region

#Region " Descriptors "

        ''' <summary>
        ''' Looks up the concrete item type's own shared PropertyDescriptors method by reflection,
        ''' so the ordered list defined on the item class is reused; FlattenHierarchy also finds a
        ''' public shared method declared on a base class.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim objType As Type = App.GetAPITypeForInterface(GetType(IBusinessIntelligenceRunControl))
            Dim method As System.Reflection.MethodInfo = objType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
            ' Without such a method, falls back to every property TypeDescriptor reports for the
            ' type, with no Bindable filter and no fixed order.
            If method Is Nothing Then Return ComponentModel.TypeDescriptor.GetProperties(objType)
            ' Invoke gets Nothing as its target because the method is shared, and Nothing as its
            ' arguments because the method takes none.
            Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End Function

#End Region

    End Class

End Namespace
