Imports System.Reflection
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Imports CALNENIX.Enumerations
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo

    <Global.System.Serializable(),
     Global.System.ComponentModel.Bindable(True),
     Description("A collection of Fund Raising Event Prize Option objects"),
     ListBindable(True)> Public Class FundRaisingEventPrizeOptions : Inherits BusinessObjectCollection : Implements IFundRaisingEventPrizeOptions

#Region " Generated code - do not edit "

        ' User code begins here

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.new(name, ParentObject)
        End Sub

        ' Deserialization constructor.

        Public Sub New(
            info As SerializationInfo,
            context As StreamingContext
        )
            MyBase.New(info, context)
        End Sub


        Protected Overrides Sub InitializeClass()

            If Name.Length = 0 Then
                Name = "FundRaisingEventPrizeOptions"
            End If


            CALNENIXNamespace = Enumerations.NamespaceEnum.FundRaisingInfo
            _ListInterface = GetType(IFundRaisingEventPrizeOptions)
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IFundRaisingEventPrizeOption)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

        Public ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingEventPrizeOption
            Get
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return CType(MyBase.Item(nIndex), IFundRaisingEventPrizeOption)
                End If

                Return Nothing
            End Get
        End Property

        Overridable Overloads Sub Fill(ByVal FundRaisingEventPrizeOptionId As Long)
            Filter.Reset()
            Filter.Add("FundRaisingEventPrizeOptionId", CStr(FundRaisingEventPrizeOptionId))
            Fill()
        End Sub

        ' Use this to add an existing prize option instance to this collection
        Function Add(Item As IFundRaisingEventPrizeOption) As Integer
            MyBase.Add(Item)
            Return Count - 1
        End Function

        ' Use this to add a new prize option instance to this collection
        Function AddNew() As IFundRaisingEventPrizeOption
            Return CType(MyBase.AddNew(), IFundRaisingEventPrizeOption)
        End Function

        ' Use this to create a new unsaved prize option object
        Function CreateNew() As IFundRaisingEventPrizeOption
            Dim newObject As IBusinessObject = MyBase.BaseCreateNew()
            newObject.IsNewObjectFlag = True   'mark this object as new
            Return CType(newObject, IFundRaisingEventPrizeOption)
        End Function


        Public Sub Remove(Item As IFundRaisingEventPrizeOption)

            MyBase.Remove(Item)
        End Sub


        Protected Overrides Sub InitializeSchema()

            Dim schema As ISchema = New Schema()
            schema.Name = _ListInterface.FullName
            schema.ItemCaption = "Fund Raising Event Prize Option"
            schema.TableName = "FND_EVENT_PRIZE_OPTION"
            schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


            Dim pPrizeOptionFundRaisingEventPrizeId As New LongValuePropertyInfo() With
                                                                              {
                                                                                      .Name = "FundRaisingEventPrizeId",
                                                                                      .ColumnName = "FND_EVENT_PRIZE_ID",
                                                                                      .Type = GetType(Long),
                                                                                      .PropertyType = PropertyTypeEnum.DataProperty,
                                                                                      .Caption = "Prize Id",
                                                                                      .Description = "Prize Id",
                                                                                      .IsValueType = True,
                                                                                      .IsRequired = True,
                                                                                      .DatabaseFillPriority = DatabasePropertyLoadPriority.High,
                                                                                      .MinValue = 0,
                                                                                      .MaxValue = 999999999999,
                                                                                      .AccessModifier = AccessModifiers.Public,
                                                                                      .TypeRef = "BIGINT"
                                                                              }

            schema.Add(pPrizeOptionFundRaisingEventPrizeId)

            Dim pPrizeOptionFundRaisingEventPrizeOptionId As New LongValuePropertyInfo()
            With pPrizeOptionFundRaisingEventPrizeOptionId
                .Name = "FundRaisingEventPrizeOptionId"
                .ColumnName = "FND_EVENT_PRIZE_OPTION_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Prize Option Id"
                .Description = "Prize Option Id"
                .IsValueType = True
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .DatabaseFillPriority = DatabasePropertyLoadPriority.High
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "BIGINT"
                .IsAvailableforAdvancedSearch = True
            End With

            schema.Add(pPrizeOptionFundRaisingEventPrizeOptionId)

            Dim pSortOrder As New IntegerValuePropertyInfo() With
                                                    {
                                                            .Name = "SortOrder",
                                                            .ColumnName = "SORT_ORDER",
                                                            .Type = GetType(Integer),
                                                            .PropertyType = PropertyTypeEnum.DataProperty,
                                                            .Caption = "Sort Order",
                                                            .Description = "Sort Order",
                                                            .IsValueType = True,
                                                            .DatabaseFillPriority = DatabasePropertyLoadPriority.Low,
                                                            .MinValue = 0,
                                                            .MaxValue = 99999999,
                                                            .AccessModifier = AccessModifiers.Public,
                                                            .TypeRef = "SORT_ORDER"
                                                    }

            schema.Add(pSortOrder)

            Dim pEventPrizeOptionValidToDate As New DateValuePropertyInfo() With
                                                      {
                                                        .Name = "ValidToDate",
                                                        .ColumnName = "VALID_TO_DATE",
                                                        .Type = GetType(Date),
                                                        .PropertyType = PropertyTypeEnum.DataProperty,
                                                        .Caption = "Valid To",
                                                        .Description = "Valid To",
                                                        .IsValueType = True,
                                                        .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal,
                                                        .AccessModifier = AccessModifiers.Public,
                                                        .TypeRef = "datetime"
                                                      }
            schema.Add(pEventPrizeOptionValidToDate)

            Dim pComments As New StringValuePropertyInfo() With
                                                      {
                                                        .Name = "Comments",
                                                        .ColumnName = "COMMENTS",
                                                        .Type = GetType(String),
                                                        .PropertyType = PropertyTypeEnum.DataProperty,
                                                        .Caption = "Comments",
                                                        .Description = "Comments",
                                                        .IsValueType = True,
                                                        .DatabaseFillPriority = DatabasePropertyLoadPriority.Low,
                                                        .MaxLength = 2000,
                                                        .AccessModifier = AccessModifiers.Public,
                                                        .TypeRef = "COMMENTS_LONG"
                                                      }
            schema.Add(pComments)


            Dim pAddedBy As New StringValuePropertyInfo() With
                                          {
                                            .Name = "AddedBy",
                                            .ColumnName = "ADDOPER",
                                            .Type = GetType(String),
                                            .PropertyType = PropertyTypeEnum.DataProperty,
                                            .Caption = "Added By",
                                            .Description = "Added By",
                                            .IsValueType = True,
                                            .IsRequired = True,
                                            .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal,
                                            .MaxLength = 20,
                                            .Capitalization = CapitalizationRuleEnum.Uppercase,
                                            .AccessModifier = AccessModifiers.Public,
                                            .TypeRef = "USER_ID"
                                          }
            schema.Add(pAddedBy)

            Dim pAddedOn As New DateValuePropertyInfo() With
                                          {
                                            .Name = "AddedOn",
                                            .ColumnName = "ADDDATE",
                                            .Type = GetType(Date),
                                            .PropertyType = PropertyTypeEnum.DataProperty,
                                            .Caption = "Added On",
                                            .Description = "Added On",
                                            .IsValueType = True,
                                            .IsRequired = True,
                                            .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal,
                                            .AccessModifier = AccessModifiers.Public,
                                            .TypeRef = "datetime"
                                          }
            schema.Add(pAddedOn)

            Dim pChangedBy As New StringValuePropertyInfo() With
                                           {
                                             .Name = "ChangedBy",
                                             .ColumnName = "MODOPER",
                                             .Type = GetType(String),
                                             .PropertyType = PropertyTypeEnum.DataProperty,
                                             .Caption = "Changed By",
                                             .Description = "Changed By",
                                             .IsValueType = True,
                                             .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal,
                                             .MaxLength = 20,
                                             .Capitalization = CapitalizationRuleEnum.Uppercase,
                                             .AccessModifier = AccessModifiers.Public,
                                             .TypeRef = "USER_ID"
                                           }
            schema.Add(pChangedBy)

            Dim pChangedOn As New DateValuePropertyInfo() With
                                            {
                                              .Name = "ChangedOn",
                                              .ColumnName = "MODDATE",
                                              .Type = GetType(Date),
                                              .PropertyType = PropertyTypeEnum.DataProperty,
                                              .Caption = "Changed On",
                                              .Description = "Changed On",
                                              .IsValueType = True,
                                              .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal,
                                              .AccessModifier = AccessModifiers.Public,
                                              .TypeRef = "datetime"
                                            }
            schema.Add(pChangedOn)

            Dim pConcurrencyId As New LongValuePropertyInfo() With
                                              {
                                                .Name = "ConcurrencyId",
                                                .ColumnName = "CONCURRENCY_ID",
                                                .Type = GetType(Long),
                                                .PropertyType = PropertyTypeEnum.DataProperty,
                                                .Caption = "Concurrency Id",
                                                .Description = "Concurrency Id",
                                                .IsValueType = True,
                                                .IsRequired = True,
                                                .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal,
                                                .MinValue = 0,
                                                 .MaxValue = 999999999999,
                                                .AccessModifier = AccessModifiers.Public,
                                                .TypeRef = "CONCURRENCY_ID"
                                              }


            schema.Add(pConcurrencyId)

            Dim pEventPrizeOptionValidFromDate As New DateValuePropertyInfo() With
                                                      {
                                                        .Name = "ValidFromDate",
                                                        .ColumnName = "VALID_FROM_DATE",
                                                        .Type = GetType(Date),
                                                        .PropertyType = PropertyTypeEnum.DataProperty,
                                                        .Caption = "Valid From",
                                                        .Description = "Valid From Date",
                                                        .IsValueType = True,
                                                        .IsRequired = True,
                                                        .DatabaseFillPriority = DatabasePropertyLoadPriority.High,
                                                        .AccessModifier = AccessModifiers.Public,
                                                        .TypeRef = "datetime"
                                                      }
            schema.Add(pEventPrizeOptionValidFromDate)


            Dim pActiveFlag As New BooleanValuePropertyInfo() With
                      {
                        .Name = "ActiveFlag",
                        .ColumnName = "ACTIVE_FLAG",
                        .Type = GetType(Boolean),
                        .PropertyType = PropertyTypeEnum.DataProperty,
                        .Caption = "Active",
                        .Description = "Determines the Prize Option is active or Not",
                        .IsValueType = True,
                        .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal,
                        .DefaultValue = True,
                        .AccessModifier = AccessModifiers.Public,
                        .TypeRef = "YES_NO"
                      }
            schema.Add(pActiveFlag)

            Dim pFundRaisingPriceOptionDescription As New StringValuePropertyInfo() With
                                                      {
                                                        .Name = "PrizeOptionDescription",
                                                        .ColumnName = "PRIZE_OPTION_DESCRIPTION",
                                                        .Type = GetType(String),
                                                        .PropertyType = PropertyTypeEnum.DataProperty,
                                                        .Caption = "Prize Option Description",
                                                        .Description = "Prize Option Description",
                                                        .IsValueType = True,
                                                        .IsRequired = True,
                                                        .DatabaseFillPriority = DatabasePropertyLoadPriority.High,
                                                        .MaxLength = 255,
                                                        .AccessModifier = AccessModifiers.Public,
                                                        .TypeRef = "LONG_DESCRIPTION",
                                                        .IsAvailableforAdvancedSearch = True
                                                      }
            schema.Add(pFundRaisingPriceOptionDescription)


            Dim pPrizeOptionCode As New CodePropertyInfo() With
                                    {
                                            .Name = "PrizeOptionCode",
                                            .ColumnName = "PRIZE_OPTION_CODE",
                                            .IsValueType = True,
                                            .PropertyType = PropertyTypeEnum.CodeProperty,
                                            .Type = GetType(AppCode),
                                            .Caption = "Prize Option",
                                            .Description = "Prize Option Code",
                                            .DatabaseFillPriority = DatabasePropertyLoadPriority.High,
                                            .IsRequired = True,
                                            .IsAvailableforAdvancedSearch = True,
                                            .AccessModifier = AccessModifiers.Public
                                        }
            pPrizeOptionCode.Parameters.Add(New CodeParameter("Subsystem", "FND", False))
            pPrizeOptionCode.Parameters.Add(New CodeParameter("Type", "PRIZE_OPTION", False))

            schema.Add(pPrizeOptionCode)


            Schemas.Add(schema)

        End Sub
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim t As Type = App.GetAPITypeForInterface(GetType(IFundRaisingEventPrizeOption))
            Dim m As MethodInfo = t.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)
            If m Is Nothing Then
                Return TypeDescriptor.GetProperties(t)
            Else
                Return CType(m.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If
        End Function

#End Region

    End Class
End Namespace
