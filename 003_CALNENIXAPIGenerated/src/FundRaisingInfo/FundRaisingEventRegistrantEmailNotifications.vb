' Holds the list of email-notification items and builds the schema that maps each item property to
' a column of FND_EVENT_REGISTRANT_EMAIL_NOTIFICATION. InitializeClass records the list and item
' interfaces and resolves their concrete types through App. InitializeSchema depends on that,
' because it names the schema after the list interface. The item class reads and writes by the
' same property names defined here. The typed members wrap base-class operations with casts to the
' item interface, and the fill-by-id path narrows the filter to one key before loading.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports Enumerations = CALNENIX.Enumerations

Namespace FundRaisingInfo
    <Serializable(),
     System.ComponentModel.ListBindable(True),
     System.ComponentModel.Bindable(True),
     System.ComponentModel.Description("A collection of Fund Raising Event Registrant Email Notification objects")>
    Public Class FundRaisingEventRegistrantEmailNotifications

        Inherits Core.BusinessObjectCollection
        Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantEmailNotifications


#Region " Constructor & Initialize "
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

        Protected Overrides Sub InitializeClass()
            ' Only an empty name is replaced, so a name that is already set is kept.
            If Me.Name.Length = 0 Then Me.Name = "FundRaisingEventRegistrantEmailNotifications"

            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.FundRaisingInfo
            ' The interfaces are fixed here, but _ListType and _ItemType are whatever App maps
            ' those interfaces to.
            Me._ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantEmailNotifications)
            Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
            Me._ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantEmailNotification)
            Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
        End Sub

#End Region

#Region " Default Collection indexers "
        Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) _
             As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantEmailNotification Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantEmailNotifications.Item
            Get

                ' Out-of-range indexes return Nothing instead of throwing; with 3 items, both -1
                ' and 3 give Nothing.
                If nIndex >= 0 And nIndex < Items.Count() Then
                    Return CType(Items(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantEmailNotification)
                End If

                Return Nothing
            End Get
        End Property

#End Region

#Region " Fill "

        Public Overridable Overloads Sub Fill(ByVal FundRaisingEventRegistrantEmailNotificationId As Long)
            ' Reset runs before Add so that the filter holds only the id condition when Fill runs.
            Filter.Reset()
            ' The id is passed as text, so 42 becomes "42"; the filter key is the property name,
            ' not the column name.
            Filter.Add("FundRaisingEventRegistrantEmailNotificationId", CStr(FundRaisingEventRegistrantEmailNotificationId))
            Fill()
        End Sub

#End Region

#Region " Add, Remove, AddNew, CreateNew "

        Public Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantEmailNotification) As Integer _
               Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantEmailNotifications.Add
            MyBase.Add(Item)
            ' The index is computed as Count - 1; with 2 items before the call, Count becomes 3
            ' and 2 is returned.
            Return Me.Count - 1
        End Function

        Public Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantEmailNotification _
               Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantEmailNotifications.AddNew
            ' DirectCast throws InvalidCastException unless the base result actually implements
            ' the item interface.
            Return DirectCast(MyBase.AddNew(), CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantEmailNotification)
        End Function

        Public Overloads Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantEmailNotification _
               Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantEmailNotifications.CreateNew
            ' Unlike AddNew, this path calls BaseCreateNew and then sets the new-object flag
            ' itself before returning the item.
            Dim Obj As IBusinessObject = MyBase.BaseCreateNew()
            Obj.IsNewObjectFlag = True
            Return DirectCast(Obj, CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantEmailNotification)
        End Function

        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantEmailNotification) _
               Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantEmailNotifications.Remove
            MyBase.Remove(Item)
        End Sub

#End Region

#Region " Schema "

        ''' <summary>
        ''' Builds one Schema describing the table and all eleven fields, then registers it in
        ''' Schemas at the end. The names set here are the keys that the item class passes to Getter
        ''' and Setter.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim oProperty As StringValuePropertyInfo
            Dim oDateProperty As DateValuePropertyInfo
            Dim oLongPropertyInfo As LongValuePropertyInfo
            Dim boolPropertyInfo As BooleanValuePropertyInfo


            ' The four typed variables are reused; each gets a fresh instance before its With
            ' block, so entries already added to the schema are not altered.
            Dim oSchema As ISchema = New Schema

            ' This reads _ListInterface, so InitializeClass must have set it before this runs, or
            ' FullName fails on Nothing.
            oSchema.Name = Me._ListInterface.FullName
            oSchema.ItemCaption = "Fund Raising Event Registrant Email Notification"


            oSchema.TableName = "FND_EVENT_REGISTRANT_EMAIL_NOTIFICATION"
            oSchema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table


            '  Add properties that make up unique idenifier 

            '  FundRaisingEventRegistrantEmailNotificationId
            oLongPropertyInfo = New LongValuePropertyInfo
            With oLongPropertyInfo
                .Name = "FundRaisingEventRegistrantEmailNotificationId"
                .ColumnName = "FND_EVENT_REGISTRANT_EMAIL_NOTIFICATION_ID"
                .Type = GetType(Long) '#Id
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Fund Raising Event Registrant Email Notification Id"
                .Description = "Fund Raising Event Registrant Email Notification Id"

                .IsValueType = True
                ' KeyPosition 1 makes this the first key part, and it is the only field in this
                ' schema with a key position; the two flags mark the value as generated, with
                ' generation up front.
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .KeyPosition = 1
                ' The bounds of ±999999999999 (twelve nines) sit well inside Long's range, and
                ' every Long field here uses the same bounds.
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Private
                .TypeRef = "BIGINT"
            End With

            oSchema.Add(oLongPropertyInfo)


            '  FundRaisingEventRegistrantId
            oLongPropertyInfo = New LongValuePropertyInfo
            With oLongPropertyInfo
                .Name = "FundRaisingEventRegistrantId"
                .ColumnName = "FND_EVENT_REGISTRANT_ID"
                .Type = GetType(Long) '#Id
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Fund Raising Event Registrant Id"
                .Description = "Fund Raising Event Registrant Id"

                ' Unlike FundRaisingEventDetailId below, this field sets no IsRequired.
                .IsValueType = True
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Private
                .TypeRef = "BIGINT"
            End With

            oSchema.Add(oLongPropertyInfo)

            '  FundRaisingEventDetailId
            oLongPropertyInfo = New LongValuePropertyInfo
            With oLongPropertyInfo
                .Name = "FundRaisingEventDetailId"
                .ColumnName = "FND_EVENT_DETAIL_ID"
                .Type = GetType(Long) '#Id
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Fund Raising Event Detail Id"
                .Description = "Fund Raising Event Detail Id"

                .IsValueType = True
                .IsRequired = True
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Private
                .TypeRef = "BIGINT"
            End With
            oSchema.Add(oLongPropertyInfo)


            '  EmailAddress
            oProperty = New StringValuePropertyInfo
            With oProperty
                .Name = "EmailAddress"
                .ColumnName = "EMAIL_ADDRESS"
                .Type = GetType(String) 'String
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Email Address"
                .Description = "Email Address"

                .IsValueType = True
                .IsRequired = True


                .MaxLength = 100
                .ValidationExpression = "^.+@[\w-]+\.\w+"

                .AccessModifier = Enumerations.AccessModifiers.Private
                .TypeRef = "EMAIL_ADDRESS"
            End With
            oSchema.Add(oProperty)

            '  Donated
            boolPropertyInfo = New BooleanValuePropertyInfo
            With boolPropertyInfo
                .Name = "Donated"
                .ColumnName = "DONATED"
                .Type = GetType(Boolean) 'Boolean
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Donated"
                .Description = "Donated"

                .IsValueType = True

                .AccessModifier = Enumerations.AccessModifiers.Private
                ' Donated and Joined set neither IsRequired nor a default value.
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(boolPropertyInfo)


            '  Joined
            boolPropertyInfo = New BooleanValuePropertyInfo
            With boolPropertyInfo
                .Name = "Joined"
                .ColumnName = "JOINED"
                .Type = GetType(Boolean) 'Boolean
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Joined"
                .Description = "Joined"

                .IsValueType = True

                .AccessModifier = Enumerations.AccessModifiers.Private
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(boolPropertyInfo)

            '  Added By
            oProperty = New StringValuePropertyInfo
            With oProperty
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String) 'String
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Added By"
                .Description = "Added By"

                .IsValueType = True
                ' AddedBy is required, limited to 20 characters and kept in the case entered;
                ' ChangedBy below has the same limits but is not required.
                .IsRequired = True


                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.LeaveCase

                .AccessModifier = Enumerations.AccessModifiers.Private
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oProperty)


            '  Added On
            oDateProperty = New DateValuePropertyInfo
            With oDateProperty
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Added On"
                .Description = "Added On"

                .IsValueType = True
                .IsRequired = True
                ' Date.Today.Date is evaluated when this schema is built, so the default is the
                ' date InitializeSchema ran, not the date each row is added.
                .DefaultValue = Date.Today.Date

                .AccessModifier = Enumerations.AccessModifiers.Private
                .TypeRef = "datetime"
            End With
            oSchema.Add(oDateProperty)

            '  Changed By
            oProperty = New StringValuePropertyInfo
            With oProperty
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String) 'String
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Changed By"
                .Description = "Changed By"

                .IsValueType = True


                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.LeaveCase

                .AccessModifier = Enumerations.AccessModifiers.Private
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oProperty)

            '  Changed On
            oDateProperty = New DateValuePropertyInfo
            With oDateProperty
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Changed On"
                .Description = "Changed On"

                .IsValueType = True

                .AccessModifier = Enumerations.AccessModifiers.Private
                .TypeRef = "datetime"
            End With
            oSchema.Add(oDateProperty)

            '  Concurrency
            oLongPropertyInfo = New LongValuePropertyInfo
            With oLongPropertyInfo
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long) '#Id
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"

                .IsValueType = True
                .IsRequired = True
                ' ConcurrencyId is required, with 0 as its starting value.
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Private
                .TypeRef = "CONCURRENCY_ID"

            End With
            oSchema.Add(oLongPropertyInfo)


            ' The schema is added to Schemas only after all eleven fields are on it.
            Me.Schemas.Add(oSchema)

        End Sub

#End Region

        ''' <summary>
        ''' Looks for a public shared PropertyDescriptors method on the item type that App maps the
        ''' interface to. When the method exists, the collection's descriptors come from the item
        ''' class, which filters and orders them.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            Dim oMethod As System.Reflection.MethodInfo
            Dim oItemType As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantEmailNotification))
            ' FlattenHierarchy lets a shared method declared on a base class of the item type be
            ' found as well.
            oMethod = oItemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)

            If oMethod Is Nothing Then
                ' Without that method, the plain TypeDescriptor properties of the item type are
                ' returned, with no Bindable filter and no schema ordering.
                Return System.ComponentModel.TypeDescriptor.GetProperties(oItemType)
            End If

            ' Passing Nothing for both the target and the arguments works because the method found
            ' is shared and is called with no arguments.
            Return CType(oMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End Function

    End Class

End Namespace
