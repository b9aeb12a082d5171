' Holds a list of customer alerts and defines how they map to the CUS_ALERT table. InitializeClass
' resolves the list and item types from their interfaces. InitializeSchema then builds the column
' mapping from _ListInterface, so it depends on that field already being set. Fill narrows loading
' to one alert key by resetting the shared Filter, adding four criteria and calling the base Fill.
' Add, AddNew, CreateNew, Remove and Item wrap the base collection members with
' ICustomerAlert-typed signatures, and PropertyDescriptors forwards to whatever static descriptor
' method the mapped item type provides.
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations

Namespace CustomerInfo

    <Serializable(),
     ComponentModel.ListBindable(True),
     Description("A collection of Customer Alert objects"),
     ComponentModel.Bindable(True)>
    Public Class CustomerAlerts
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.CustomerInfo.ICustomerAlerts

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates a collection scoped to an organization and unit; the base constructor receives
        ''' both ids.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Creates a named collection owned by ParentObject.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Instance Initialization "

        ''' <summary>
        ''' The concrete list and item types come from the application's interface-to-type mapping,
        ''' so a replaced implementation of ICustomerAlert or ICustomerAlerts is picked up without
        ''' changing this class.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' A name supplied through the constructor is kept; only an empty name is replaced by
            ' the default.
            If Name.Length = 0 Then Name = "CustomerAlerts"
            Me.CALNENIXNamespace = NamespaceEnum.CustomerInfo
            Me._ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerAlerts)
            Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
            Me._ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerAlert)
            Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)
        End Sub

#End Region

#Region " Object and Collection Properties "

        ''' <summary>
        ''' Out-of-range indexes yield Nothing instead of an exception. For example, with three
        ''' items, nIndex 3 or -1 returns Nothing, while 0 to 2 return the stored alert.
        ''' </summary>
        Public ReadOnly Property Item(ByVal nIndex As Integer) As ICustomerAlert
            Get
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return MyBase.Item(nIndex)
                End If

                Return Nothing
            End Get
        End Property

#End Region

#Region " Load Methods "

        ''' <summary>
        ''' Loads the alerts that match one full key made of master id, sub id, organization and
        ''' unit.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal OrganizationId As String, ByVal OrganizationUnitId As String)
            ' Clears earlier criteria first, so values left from a previous Fill do not combine
            ' with these; the filter is state held on the collection.
            Me.Filter.Reset()
            Me.Filter.Add("MasterCustomerId", MasterCustomerId)
            Me.Filter.Add("SubCustomerId", SubCustomerId)
            Me.Filter.Add("OrganizationId", OrganizationId)
            Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
            ' The parameterless Fill runs the load with the filter built above.
            Me.Fill()
        End Sub

#End Region

#Region " Collection Maintenance "

        'We shadow the base class and declare specific types of Item / AddNew / Remove methods so we 
        'won't have to cast the returned IBusinessObject object.  We also hide the base class so the specific
        'object will show up in the intellisense.

        Public Function Add(ByVal Item As ICustomerAlert) As Integer Implements ICustomerAlerts.Add
            MyBase.Add(Item)

            ' Reports the index as Count - 1, which relies on the base Add placing the item last.
            ' Adding to an empty collection returns 0; adding to a collection of four returns 4.
            Return Me.Count - 1
        End Function

        Public Shadows Function AddNew() As ICustomerAlert Implements ICustomerAlerts.AddNew
            ' Casting to BindingList(Of IBusinessObject) reaches the base AddNew; calling AddNew
            ' on Me would land in this shadowing method again and recurse.
            Return CType(Me, BindingList(Of IBusinessObject)).AddNew()
        End Function

        Public Function CreateNew() As ICustomerAlert Implements ICustomerAlerts.CreateNew
            ' Unlike AddNew, this path goes through BaseCreateNew, and the new-object flag is set
            ' explicitly before the item is returned.
            Dim retObj As IBusinessObject = MyBase.BaseCreateNew()
            retObj.IsNewObjectFlag = True
            Return retObj
        End Function

        Public Sub Remove(ByVal Item As ICustomerAlert) Implements ICustomerAlerts.Remove
            MyBase.Remove(Item)
        End Sub

#End Region

#Region " Schema "

        ''' <summary>
        ''' Builds the one schema for this collection and registers it only at the end, after every
        ''' column has been added. KeyPosition 1 to 4 on the first four columns forms the composite
        ''' key; the other columns have no key position.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim schema As ISchema
            'string
            Dim pStr As StringValuePropertyInfo
            'bits/boolean
            Dim pBit As BooleanValuePropertyInfo
            'datetime
            Dim pDate As DateValuePropertyInfo
            Dim pLong As LongValuePropertyInfo = Nothing

            schema = New Schema
            ' Reads _ListInterface, which InitializeClass sets; if it were still Nothing, FullName
            ' would fail.
            schema.Name = Me._ListInterface.FullName
            schema.ItemCaption = "Customer Alert"
            schema.TableName = "CUS_ALERT"
            schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            'key columns
            Dim pInt As IntegerValuePropertyInfo
            pStr = New StringValuePropertyInfo

            With pStr
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Master Customer Id"
                .Description = "Master Customer Id"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 1
                ' The length comes from a runtime parameter rather than a fixed number. The value
                ' is configured for uppercase and for left padding with '0'.
                .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.READ_WRITE_ACCESS
                .TypeRef = "CUSTOMER_ID"
            End With

            schema.Add(pStr)

            pInt = New IntegerValuePropertyInfo

            With pInt
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Sub Customer Id"
                .Description = "Sub Customer Id"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                ' Limits the sub id to the range -999 through 999.
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.READ_WRITE_ACCESS
                .TypeRef = "SUB_SEQUENCE"
            End With

            schema.Add(pInt)

            pStr = New StringValuePropertyInfo

            With pStr
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 3
                ' Organization and unit ids share the ORG type reference, and each is limited to 8
                ' uppercase characters.
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.READ_WRITE_ACCESS
                .TypeRef = "ORG"
            End With

            schema.Add(pStr)

            pStr = New StringValuePropertyInfo

            With pStr
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 4
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.READ_WRITE_ACCESS
                .TypeRef = "ORG"
            End With

            schema.Add(pStr)

            pStr = New StringValuePropertyInfo
            With pStr
                .Name = "AlertMessage"
                .ColumnName = "ALERT_MESSAGE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Alert Message"
                .Description = "Alert Message"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 100
                .AccessModifier = AccessModifiers.READ_WRITE_ACCESS
                .TypeRef = "COMMENTS_SHORT"
            End With

            schema.Add(pStr)

            ' ActiveFlag sets no IsRequired, unlike the key columns and the added-audit columns.
            pBit = New BooleanValuePropertyInfo
            With pBit
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Active"
                .Description = "Active"
                .IsValueType = True
                .AccessModifier = AccessModifiers.READ_WRITE_ACCESS
                .TypeRef = "YES_NO"
            End With
            schema.Add(pBit)

            ' The audit columns map to ADDOPER, ADDDATE, MODOPER and MODDATE; only the added pair
            ' is marked required.
            pStr = New StringValuePropertyInfo
            With pStr
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.READ_WRITE_ACCESS
                .TypeRef = "USER_ID"
            End With
            schema.Add(pStr)

            pDate = New DateValuePropertyInfo
            With pDate
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                .IsRequired = True
                ' Date.Today is evaluated once, when this schema is built. The default is
                ' therefore the date of schema initialization, not the date each row is created,
                ' and a process that runs past midnight keeps the earlier date.
                .DefaultValue = Date.Today.Date
                .AccessModifier = AccessModifiers.READ_WRITE_ACCESS
                .TypeRef = "datetime"
            End With
            schema.Add(pDate)

            pStr = New StringValuePropertyInfo
            With pStr
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.READ_WRITE_ACCESS
                .TypeRef = "USER_ID"
            End With
            schema.Add(pStr)

            pDate = New DateValuePropertyInfo
            With pDate
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                .AccessModifier = AccessModifiers.READ_WRITE_ACCESS
                .TypeRef = "datetime"
            End With
            schema.Add(pDate)

            pLong = New LongValuePropertyInfo
            With pLong
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                ' Bounds of plus or minus 999999999999 lie beyond the Integer range, which matches
                ' the Long type of this column; new objects default to 0.
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.READ_WRITE_ACCESS
                .TypeRef = "CONCURRENCY_ID"
            End With
            schema.Add(pLong)

            Schemas.Add(schema)
        End Sub

#End Region

#Region " Get Property Descriptors "

        ''' <summary>
        ''' Forwards to the static PropertyDescriptors of the mapped ICustomerAlert type, so list
        ''' binding sees the same ordered columns as a single alert. When that type is
        ''' CustomerAlert, this reaches CustomerAlert.PropertyDescriptors.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim method As MethodInfo
            Dim apiType As System.Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerAlert))
            ' FlattenHierarchy lets the lookup also find a public static method declared on a base
            ' class of the mapped type.
            method = apiType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
            ' Without such a method, falls back to every property TypeDescriptor reports for the
            ' type, without the Bindable filter or the fixed ordering.
            If method Is Nothing Then
                Return TypeDescriptor.GetProperties(apiType)
            End If
            ' The method is static, so no target instance and no arguments are passed.
            Return method.Invoke(Nothing, Nothing)
        End Function

#End Region

    End Class

End Namespace
