' Holds and loads FAR700 exception objects stored in the FAR700_EXCEPTION table. InitializeClass
' resolves the list and item types from their interfaces. InitializeSchema declares the job ID and
' AR transaction number as a two-part key plus a required description of up to 255 characters. The
' typed Fill resets the filter and sets both keys before calling the base Fill. Add, AddNew,
' CreateNew and Remove wrap base list operations with casts to and from IBusinessObject.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.Enumerations

Namespace AccountingInfo
   <Serializable()> _
   <ListBindable(True)> _
   <Description("A collection of FAR700 Exception objects")> _
   <Bindable(True)> _
   Public Class FAR700Exceptions
      Inherits BusinessObjectCollection
      Implements IFAR700Exceptions


      Public Sub New()
         MyBase.New()
      End Sub

      Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

         ' Scopes the collection to an organization and organization unit through the base
         ' constructor.
         MyBase.New(OrgId, OrgUnitId)
      End Sub

      Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
         MyBase.New(Name, ParentObject)
      End Sub

      Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
         MyBase.New(info, context)
      End Sub

      Protected Overloads Overrides Sub InitializeClass()
         ' Keeps any non-empty Name and uses the class name only when Name is empty.
         If Name.Length = 0 Then Name = "FAR700Exceptions"
         CALNENIXNamespace = NamespaceEnum.AccountingInfo
         _ListInterface = GetType(IFAR700Exceptions)
         ' Concrete types are looked up per interface through App.GetAPITypeForInterface, so a
         ' different registered type for IFAR700Exceptions or IFAR700Exception is used without
         ' changing this class.
         _ListType = App.GetAPITypeForInterface(_ListInterface)
         _ItemInterface = GetType(IFAR700Exception)
         _ItemType = App.GetAPITypeForInterface(_ItemInterface)
      End Sub


      Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IFAR700Exception Implements IFAR700Exceptions.Item
         Get
            ' Any index below 0 or at Count or above returns Nothing; with two items, index 2
            ' gives Nothing rather than an error.
            If (nIndex >= 0 And nIndex < Me.Items.Count) Then
               Return DirectCast(MyBase.Item(nIndex), IFAR700Exception)
            End If
            Return Nothing
         End Get
      End Property

      Public Overloads Overridable Sub Fill(ByVal ReportingJobId As Long, ByVal ARTransactionNumber As Long) _
         Implements IFAR700Exceptions.Fill

         ' Resets the filter first so that keys from an earlier Fill do not combine with the new
         ' ones.
         Filter.Reset()
         Filter.Add("ReportingJobId", CStr(ReportingJobId))
         ' Both keys are converted with CStr, so transaction 1001 filters as "1001", under the
         ' names declared in the schema.
         Filter.Add("ARTransactionNumber", CStr(ARTransactionNumber))
         Fill()
      End Sub

      Public Function Add(ByVal Item As IFAR700Exception) As Integer Implements IFAR700Exceptions.Add
         MyBase.Add(DirectCast(Item, IBusinessObject))
         ' Returns the index of the last element after the base Add; a list that now holds five
         ' items returns 4.
         Return Count - 1
      End Function


      ''' <summary>
      ''' This method adds a new object to the list and creates a corresponding CALNENIX tracking object
      ''' </summary>
      ''' <returns></returns>
      ''' <remarks></remarks>
      Public Shadows Function AddNew() As IFAR700Exception Implements IFAR700Exceptions.AddNew
         Return DirectCast(MyBase.AddNew(), IFAR700Exception)
      End Function

      ''' <summary>
      ''' This method is invoked to create a new object.  It appends a new object to the
      ''' collection but does not create the related CALNENIX object.  This method is invoked
      ''' when new sub object are created.
      ''' </summary>
      ''' <returns></returns>
      ''' <remarks></remarks>
      Public Function CreateNew() As IFAR700Exception Implements IFAR700Exceptions.CreateNew
         Dim retObj As IBusinessObject = MyBase.BaseCreateNew()
         ' Marks the object as new before returning it to the caller.
         retObj.IsNewObjectFlag = True
         Return DirectCast(retObj, IFAR700Exception)
      End Function

      Public Sub Remove(ByVal Item As IFAR700Exception) Implements IFAR700Exceptions.Remove
         MyBase.Remove(DirectCast(Item, IBusinessObject))
      End Sub

      Protected Overrides Sub InitializeSchema()
         Dim txnNumberInfo As LongValuePropertyInfo
         Dim descriptionInfo As StringValuePropertyInfo
         Dim schema As ISchema = New Schema()

         schema.Name = _ListInterface.FullName
         schema.ItemCaption = "FAR700 Exception"
         ' The properties below map to columns of this table.
         schema.TableName = "FAR700_EXCEPTION"
         schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

         '****** Properties ************
         Dim jobIdInfo As LongValuePropertyInfo = New LongValuePropertyInfo()
         With jobIdInfo
            .Name = "ReportingJobId"
            .ColumnName = "TRS_JOB_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Job"
            .Description = "This value property displays the reporting job ID."
            .IsValueType = True
            .IsRequired = True
            ' KeyPosition 1 and 2 make the job ID and transaction number the ordered two-part key
            ' that Fill filters on.
            .KeyPosition = 1
            ' Allowed range is twelve digits on either side of zero, from -999999999999 to
            ' 999999999999.
            .MinValue = -999999999999L
            .MaxValue = 999999999999L
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "NUMERIC_ID"
         End With
         schema.Add(CType(jobIdInfo, IPropertyInfo))

         txnNumberInfo = New LongValuePropertyInfo()
         With txnNumberInfo
            .Name = "ARTransactionNumber"
            .ColumnName = "FAR_TXN_NO"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Txn Number"
            .Description = "This value property displays the AR transaction number."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            .MinValue = -999999999999L
            .MaxValue = 999999999999L
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "NUMERIC_ID"
         End With
         schema.Add(CType(txnNumberInfo, IPropertyInfo))

         descriptionInfo = New StringValuePropertyInfo()
         With descriptionInfo
            .Name = "Description"
            .ColumnName = "DESCR"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Description"
            .Description = "This value property displays the description."
            .IsValueType = True
            .IsRequired = True
            ' A description is required and limited to 255 characters.
            .MaxLength = 255
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "COMMENTS_MEDIUM"
         End With
         schema.Add(CType(descriptionInfo, IPropertyInfo))
         Schemas.Add(schema)
      End Sub

      Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
         Dim itemType As Type = App.GetAPITypeForInterface(GetType(IFAR700Exception))
         ' Searches the resolved item type, including inherited members, for a public static
         ' PropertyDescriptors method.
         Dim getPropertyDescriptors As Reflection.MethodInfo = itemType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
         If getPropertyDescriptors Is Nothing Then
            ' Without that method, it falls back to the TypeDescriptor property set of the item
            ' type.
            Return TypeDescriptor.GetProperties(itemType)
         Else
            ' Calls the static method with no target and no arguments and casts the result to a
            ' PropertyDescriptorCollection.
            Return DirectCast(getPropertyDescriptors.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
         End If
      End Function

   End Class
End Namespace
