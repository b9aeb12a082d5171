' Holds a typed collection of Customer Eft Info items and describes, as a schema, how each item
' maps to the CUS_EFT_INFO table's columns, limits, defaults, code lookups and parent customer.
' Every constructor passes its arguments unchanged to the base collection. InitializeClass records
' the list and item interfaces and resolves their concrete types through the application's
' interface-to-type lookup. InitializeSchema reads the list interface recorded there and registers
' one finished schema in Schemas. The id-based Fill, the typed indexer, Add, AddNew, CreateNew and
' Remove are typed wrappers over the base collection, and the shared PropertyDescriptors method
' exposes the item type's properties through reflection.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces


Namespace CustomerInfo
    ''' <summary>
    ''' A collection of Customer Eft Info objects
    ''' </summary>
    <Serializable(), System.ComponentModel.Description("A collection of Customer Eft Info objects"), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)>
    Public Class CustomerEftInfoList
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.CustomerInfo.ICustomerEftInfoList


#Region " Constructors "

        ''' <summary>
        ''' Parameterless constructor; all state setup is left to the base collection.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub


        ''' <summary>
        ''' Passes the organization and organization unit identifiers to the base collection without
        ''' checking them.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Passes the name and parent object through; InitializeClass replaces an empty name with
        ''' the default list name.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' This (SerializationInfo, StreamingContext) signature is the one the runtime calls for
        ''' custom deserialization of a Serializable type, so the base can restore its state.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " InitializeClass "

        ''' <summary>
        ''' Sets the name, namespace and the four interface and type fields that InitializeSchema
        ''' and the typed members depend on.
        ''' </summary>
        Protected Overrides Sub InitializeClass()


            ' A name supplied by the caller is kept; only an empty name becomes
            ' "CustomerEftInfoList".
            If Me.Name.Length = 0 Then
                Name = "CustomerEftInfoList"
            End If
            Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.CustomerInfo

            ' InitializeSchema names the schema after this interface's FullName, so this field has
            ' to be set before the schema is built.
            _ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerEftInfoList)
            ' The concrete list type comes from the application's interface mapping rather than
            ' being fixed here, so swapping in a different implementation is done in that mapping.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)


            _ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerEftInfo)
            ' The concrete item type is resolved the same way as the list type, through the same
            ' mapping.
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region

#Region " List Code "

        ''' <summary>
        ''' Out-of-range indexes return Nothing instead of throwing: with three items, Item(3) and
        ''' Item(-1) both give Nothing, while Item(2) gives the last item.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerEftInfo
            Get
                If nIndex >= 0 And nIndex < Items.Count Then
                    ' DirectCast raises InvalidCastException if a stored item does not implement
                    ' ICustomerEftInfo.
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerEftInfo)
                End If

                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Loads the records matching one id by rebuilding the shared Filter and then calling the
        ''' parameterless Fill.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal CustomerEftInfoId As Long)
            ' Clears criteria left from earlier fills, so only this id constrains the load;
            ' without it, a second call could combine ids from several calls.
            Filter.Reset()
            ' The filter takes the id as text, so 42 is added as "42".
            Filter.Add("CustomerEftInfoId", CStr(CustomerEftInfoId))
            Fill()
        End Sub

        ''' <summary>
        ''' Returns the new item's index as Count - 1 after the base add; adding to a list of two
        ''' items returns 2, which holds as long as the base appends at the end.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerEftInfo) As Integer
            MyBase.Add(Item)
            Add = Me.Count - 1
        End Function

        Public Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerEftInfo
            ' The function-name assignment is the return value; the base result is cast to the
            ' item interface and throws if it does not implement it.
            AddNew = DirectCast(MyBase.AddNew, CALNENIX.API.CustomerInfo.ICustomerEftInfo)
        End Function

        ''' <summary>
        ''' Creates an item through BaseCreateNew and marks it as new before returning it.
        ''' </summary>
        Public Overloads Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerEftInfo
            Dim obj As IBusinessObject = BaseCreateNew()
            ' IsNewObjectFlag is set here explicitly on the created object before the cast.
            obj.IsNewObjectFlag = True
            Return DirectCast(obj, CALNENIX.API.CustomerInfo.ICustomerEftInfo)
        End Function

        ''' <summary>
        ''' Typed overload that forwards straight to the base Remove.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerEftInfo)
            MyBase.Remove(Item)
        End Sub

#End Region

#Region " Schema "

        ''' <summary>
        ''' Builds one schema for the item: each property info is filled in a With block and added
        ''' to s in the order shown, and s is added to Schemas only at the end.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim p As StringValuePropertyInfo
            Dim pid As LongValuePropertyInfo
            Dim pType As CodePropertyInfo
            Dim pstr As StringValuePropertyInfo
            Dim pstr1 As StringValuePropertyInfo
            Dim pdt As DateValuePropertyInfo
            Dim pstr2 As StringValuePropertyInfo
            Dim pvCodeType As CodePropertyInfo
            Dim pdt1 As DateValuePropertyInfo
            Dim pstr3 As StringValuePropertyInfo
            Dim pdt2 As DateValuePropertyInfo
            Dim pstr4 As StringValuePropertyInfo
            Dim pdt3 As DateValuePropertyInfo
            Dim pstr5 As StringValuePropertyInfo
            Dim cp As ListPropertyInfo
            Dim pdt4 As DateValuePropertyInfo

            Dim s As ISchema = New Schema

            ' The schema is named after the list interface, which InitializeClass must already
            ' have set.
            s.Name = _ListInterface.FullName
            s.ItemCaption = "Customer Eft Info"
            s.TableName = "CUS_EFT_INFO"
            s.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

            'Customer Eft Info Id
            pid = New LongValuePropertyInfo
            With pid
                .Name = "CustomerEftInfoId"
                .ColumnName = "CUS_EFT_INFO_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Customer Eft Info Id"
                .Description = "Customer Eft Info Id"
                .IsValueType = True
                .IsAutoNumbered = True
                .IsRequired = True
                ' KeyPosition 1 makes this the first key column; it is also flagged as
                ' auto-numbered and required.
                .KeyPosition = 1

                Dim maxId As Long = New Long
                ' Twelve nines, which fits in a Long but not an Integer, so valid ids run from 0
                ' to 999,999,999,999.
                maxId = 999999999999
                .MinValue = 0
                .MaxValue = maxId
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Friend
                .TypeRef = "NUMERIC_ID"
            End With
            s.Add(pid)

            'Master Customer Id
            pstr1 = New StringValuePropertyInfo
            With pstr1
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Master Customer Id"
                .Description = "Master Customer Id"
                .IsValueType = True
                .IsRequired = True
                ' The maximum length comes from the application's runtime parameters, not a
                ' constant, so it changes with configuration; CInt converts it to the Integer that
                ' MaxLength takes.
                .MaxLength = CInt([Global].App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase

                ' Left padding with "0" and an empty prefix is requested, alongside uppercase
                ' capitalization, for this customer id.
                .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Friend
                .TypeRef = "CUSTOMER_ID"
            End With
            s.Add(pstr1)

            'Sub Customer Id
            Dim intid As IntegerValuePropertyInfo
            intid = New IntegerValuePropertyInfo
            With intid
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Sub Customer Id"
                .Description = "Sub Customer Id"
                .IsValueType = True
                .IsRequired = True
                Dim maxsubCust As Integer = New Integer
                ' Sub customer ids are limited to 0 through 999.
                maxsubCust = 999
                .MinValue = 0
                .MaxValue = maxsubCust
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Friend
                .TypeRef = "SUB_SEQUENCE"
            End With
            s.Add(intid)

            'Account Description
            p = New StringValuePropertyInfo
            With p
                .Name = "AccountDescription"
                .ColumnName = "ACCOUNT_DESCR"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Account Description"
                .Description = "Account Description"
                .IsValueType = True
                .IsRequired = True
                ' Account description is required and at most 50 characters.
                .MaxLength = 50
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Friend
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            s.Add(p)

            'Routing Number
            Dim r As StringValuePropertyInfo
            r = New StringValuePropertyInfo
            With r
                .Name = "RoutingNumber"
                .ColumnName = "ROUTING_NUMBER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Routing Number"
                .Description = "Routing Number"
                .IsValueType = True
                .IsRequired = True
                ' Setting both MinLength and MaxLength to 9 allows only routing numbers of exactly
                ' nine characters.
                .MinLength = 9
                .MaxLength = 9
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Friend
                .TypeRef = "varchar"
            End With
            s.Add(r)

            'Bank Name
            pstr = New StringValuePropertyInfo
            With pstr
                .Name = "BankName"
                .ColumnName = "BANK_NAME"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Bank Name"
                .Description = "Bank Name"
                .IsValueType = True
                .IsRequired = True
                ' Bank name is required and limited to 23 characters.
                .MaxLength = 23
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Friend
                .TypeRef = "varchar"
            End With
            s.Add(pstr)

            'Bank Account Number
            pstr2 = New StringValuePropertyInfo
            With pstr2
                .Name = "BankAccountNumber"
                .ColumnName = "BANK_ACCOUNT_NUMBER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Bank Account Number"
                .Description = "Bank Account Number"
                .IsValueType = True
                .IsRequired = True
                ' The plain account number allows up to 30 characters; the encrypted and last-four
                ' forms are separate properties further down.
                .MaxLength = 30
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Friend
                .TypeRef = "varchar"
            End With
            s.Add(pstr2)

            'Begin Date
            pdt = New DateValuePropertyInfo
            With pdt
                .Name = "BeginDate"
                .ColumnName = "BEGIN_DATE"
                .Type = GetType(Date)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Begin Date"
                .Description = "Begin Date"
                .IsValueType = True
                .IsRequired = True
                ' The default is the server's date with the time removed; a server time of 14:30
                ' on a given day becomes midnight of that day.
                Dim dt As DateTime = [Global].App.ServerDateTime
                ' The default is computed once, when the schema is built, not each time an item is
                ' created.
                .DefaultValue = dt.Date
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Friend
                .TypeRef = "datetime"
            End With
            s.Add(pdt)

            'End Date
            Dim e As DateValuePropertyInfo
            e = New DateValuePropertyInfo
            ' End date is optional and has no default.
            With e
                .Name = "EndDate"
                .ColumnName = "END_DATE"
                .Type = GetType(Date)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "End Date"
                .Description = "End Date"
                .IsValueType = True

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Friend
                .TypeRef = "datetime"
            End With
            s.Add(e)

            'Prenote Date
            pdt1 = New DateValuePropertyInfo
            ' Prenote date is optional and has no default, like the end date.
            With pdt1
                .Name = "PrenoteDate"
                .ColumnName = "PRENOTE_DATE"
                .Type = GetType(Date)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Prenote Date"
                .Description = "Prenote Date"
                .IsValueType = True

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Friend
                .TypeRef = "datetime"
            End With
            s.Add(pdt1)

            'Active Flag
            Dim actflg As StringValuePropertyInfo
            actflg = New StringValuePropertyInfo
            ' Required one-character flag whose TypeRef is YES_NO.
            With actflg
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Active"
                .Description = "Active"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 1
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Friend
                .TypeRef = "YES_NO"
            End With
            s.Add(actflg)

            'Bank Account Status Date
            pdt2 = New DateValuePropertyInfo
            ' Required like BeginDate but given no default, so it must be set before an item meets
            ' the schema's required rule.
            With pdt2
                .Name = "BankAccountStatusDate"
                .ColumnName = "BANK_ACCOUNT_STATUS_DATE"
                .Type = GetType(Date)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Bank Account Status Date"
                .Description = "Bank Account Status Date"
                .IsValueType = True
                .IsRequired = True

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Friend
                .TypeRef = "datetime"
            End With
            s.Add(pdt2)

            'Added By
            pstr3 = New StringValuePropertyInfo
            ' Required, uppercased and at most 20 characters; ChangedBy below shares the same
            ' limits but is optional.
            With pstr3
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Friend
                .TypeRef = "USER_ID"
            End With
            s.Add(pstr3)

            'Added On
            pdt3 = New DateValuePropertyInfo
            With pdt3
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                .IsRequired = True
                ' Uses the local machine's date rather than the server's date used for BeginDate,
                ' so the two defaults can differ when the clocks or time zones differ; it is also
                ' fixed when the schema is built.
                .DefaultValue = DateTime.Today.Date
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Friend
                .TypeRef = "datetime"
            End With
            s.Add(pdt3)

            'Changed By
            pstr4 = New StringValuePropertyInfo
            ' Not marked required, unlike AddedBy, so it may stay empty.
            With pstr4
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Friend
                .TypeRef = "USER_ID"
            End With
            s.Add(pstr4)

            'Changed On
            pdt4 = New DateValuePropertyInfo
            ' Optional with no default, like ChangedBy.
            With pdt4
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Friend
                .TypeRef = "datetime"
            End With
            s.Add(pdt4)

            'Concurrency Id
            pstr5 = New StringValuePropertyInfo
            ' Required text of at most nine characters that defaults to "0".
            With pstr5
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = "0"
                .MaxLength = 9
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Friend
                .TypeRef = "CONCURRENCY_ID"
            End With
            s.Add(pstr5)

            'Account Type
            pType = New CodePropertyInfo
            ' Code properties hold an AppCode that is looked up by the Type and Subsystem
            ' parameters; the account type uses subsystem "ORD", while both status codes below use
            ' "EFT".
            With pType
                .Name = "AccountTypeCode"
                .ColumnName = "ACCOUNT_TYPE_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Account Type"
                .Description = "Account Type"
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Friend
                .Parameters.Add(New CodeParameter("Type", "ACCOUNT_TYPE", False))
                .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
            End With
            s.Add(pType)

            'Prenote Status
            pvCodeType = New CodePropertyInfo
            ' The prenote status comes from the PRENOTE_STATUS codes in the EFT subsystem and is
            ' required.
            With pvCodeType
                .Name = "PrenoteStatusCode"
                .ColumnName = "PRENOTE_STATUS_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Prenote Status"
                .Description = "Prenote Status"
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Friend
                .Parameters.Add(New CodeParameter("Type", "PRENOTE_STATUS", False))
                .Parameters.Add(New CodeParameter("Subsystem", "EFT", False))
            End With
            s.Add(pvCodeType)

            'Bank Account Status
            Dim pcode As CodePropertyInfo
            pcode = New CodePropertyInfo
            ' The bank account status comes from the BANK_ACCOUNT_STATUS codes in the EFT
            ' subsystem; BankAccountStatusDate above is also required.
            With pcode
                .Name = "BankAccountStatusCode"
                .ColumnName = "BANK_ACCOUNT_STATUS_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Bank Account Status"
                .Description = "Bank Account Status"
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Friend
                .Parameters.Add(New CodeParameter("Type", "BANK_ACCOUNT_STATUS", False))
                .Parameters.Add(New CodeParameter("Subsystem", "EFT", False))
            End With
            s.Add(pcode)

            'Customer Info object
            cp = New ListPropertyInfo
            ' Links each item to at most one customer (MinOccurs 0, MaxOccurs 1) as a parent-child
            ' relationship, resolved through the ICustomers collection.
            With cp
                .Name = "CustomerInfo"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "CustomerInfo"
                .Description = "List Property."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)


                .Relationship.MinOccurs = 0


                .Relationship.MaxOccurs = 1
                ' The customer is matched on both MasterCustomerId and SubCustomerId, so the two
                ' properties defined above together form the join, and values pass in both
                ' directions between item and customer.
                .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.BackwardAndForward))
                .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.BackwardAndForward))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentChild
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Friend
            End With
            s.Add(cp)


            'Bank Account Number Encrypted
            Dim pbackAcctNo As StringValuePropertyInfo
            pbackAcctNo = New StringValuePropertyInfo
            ' No ColumnName is set here, unlike the table-backed properties above, so this value
            ' is not mapped to a CUS_EFT_INFO column by this schema.
            With pbackAcctNo
                .Name = "BankAccountNumberEncrypted"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Bank Account Number"
                .Description = "This property will display the encrypted bank account number."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Friend
            End With
            s.Add(pbackAcctNo)

            'Last 4 Digit Bank Account Number
            Dim LastdigitbankAcctNo As StringValuePropertyInfo
            LastdigitbankAcctNo = New StringValuePropertyInfo
            ' Also has no ColumnName and an empty description; the value is a string with no
            ' length limit set.
            With LastdigitbankAcctNo
                .Name = "Last4DigitBankAccountNo"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Last 4 Digit Bank Account Number"
                .Description = ""
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Friend
            End With
            s.Add(LastdigitbankAcctNo)

            'Customer Last First Name
            Dim CustomerLastFirstName As StringValuePropertyInfo
            CustomerLastFirstName = New StringValuePropertyInfo
            ' Has no ColumnName like the two properties before it, and is a string with no length
            ' limit set.
            With CustomerLastFirstName
                .Name = "CustomerLastFirstName"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Customer Last First Name"
                .Description = ""
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Friend
            End With
            s.Add(CustomerLastFirstName)

            ' The schema is registered only after all properties and the relationship have been
            ' added to it.
            Schemas.Add(s)
        End Sub

#End Region

#Region " Property Descriptors "

        ''' <summary>
        ''' Returns the item type's property descriptors: it calls that type's own public static
        ''' PropertyDescriptors method if one exists and otherwise falls back to
        ''' TypeDescriptor.GetProperties.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim mi As System.Reflection.MethodInfo
            Dim itemType As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerEftInfo))
            ' FlattenHierarchy lets a public static method inherited from a base class be found;
            ' looking up by name alone throws AmbiguousMatchException if several overloads share
            ' the name.
            mi = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            If mi Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(itemType)
            End If
            ' The method is static, so it is invoked with no target and no arguments; the result
            ' is cast to PropertyDescriptorCollection, and the cast throws if the method returns
            ' anything else.
            Return DirectCast(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End Function

#End Region
    End Class
End Namespace
