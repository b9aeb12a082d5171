' Holds and loads FAR700 AR transaction objects stored in the FAR700_FAR_TXN table.
' InitializeClass resolves the list and item types from their interfaces. InitializeSchema
' describes the table with a two-part key of job ID and AR transaction number, plus a GL
' transaction number. The typed Fill narrows the base filter to one key pair before the base Fill
' runs. Add, AddNew, CreateNew and Remove cast between the item interface and IBusinessObject
' around the base list operations.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.Enumerations

Namespace AccountingInfo
   <Serializable()> _
   <ListBindable(True)> _
   <Description("A collection of FAR700 AR Transaction objects")> _
   <Bindable(True)> _
   Public Class FAR700ARTransactions
      Inherits BusinessObjectCollection
      Implements IFAR700ARTransactions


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

      Protected Overloads Overrides Sub InitializeClass()
         ' Keeps any non-empty Name and falls back to the class name only when Name is empty.
         If Name.Length = 0 Then Name = "FAR700ARTransactions"
         CALNENIXNamespace = NamespaceEnum.AccountingInfo
         _ListInterface = GetType(IFAR700ARTransactions)
         ' List and item types come from App.GetAPITypeForInterface, so they follow whatever type
         ' is registered for each interface instead of being fixed to these classes.
         _ListType = App.GetAPITypeForInterface(_ListInterface)
         _ItemInterface = GetType(IFAR700ARTransaction)
         _ItemType = App.GetAPITypeForInterface(_ItemInterface)
      End Sub


      Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IFAR700ARTransaction Implements IFAR700ARTransactions.Item
         Get
            ' An index outside 0 to Count - 1 yields Nothing instead of an exception; with three
            ' items, index 3 or -1 returns Nothing.
            If (nIndex >= 0 And nIndex < Me.Items.Count) Then
               Return DirectCast(MyBase.Item(nIndex), IFAR700ARTransaction)
            End If
            Return Nothing
         End Get
      End Property

      Public Overloads Overridable Sub Fill(ByVal ReportingJobId As Long, ByVal ARTransactionNumber As Long) _
         Implements IFAR700ARTransactions.Fill

         ' Clearing the filter first keeps criteria from an earlier Fill out of this load.
         Filter.Reset()
         ' Key values go into the filter as strings, so job 42 becomes "42". The filter names must
         ' match the schema property names.
         Filter.Add("ReportingJobId", CStr(ReportingJobId))
         Filter.Add("ARTransactionNumber", CStr(ARTransactionNumber))
         Fill()
      End Sub

      Public Function Add(ByVal Item As IFAR700ARTransaction) As Integer Implements IFAR700ARTransactions.Add
         MyBase.Add(DirectCast(Item, IBusinessObject))
         ' Returns Count - 1 after the base Add, the position of the last element; adding to a
         ' list of two items returns 2.
         Return Count - 1
      End Function


      ''' <summary>
      ''' This method adds a new object to the list and creates a corresponding CALNENIX tracking object
      ''' </summary>
      ''' <returns></returns>
      ''' <remarks></remarks>
      Public Shadows Function AddNew() As IFAR700ARTransaction Implements IFAR700ARTransactions.AddNew
         Return DirectCast(MyBase.AddNew(), IFAR700ARTransaction)
      End Function

      ''' <summary>
      ''' This method is invoked to create a new object.  It appends a new object to the
      ''' collection but does not create the related CALNENIX object.  This method is invoked
      ''' when new sub object are created.
      ''' </summary>
      ''' <returns></returns>
      ''' <remarks></remarks>
      Public Function CreateNew() As IFAR700ARTransaction Implements IFAR700ARTransactions.CreateNew
         Dim retObj As IBusinessObject = MyBase.BaseCreateNew()
         ' Marks the created object as new before the caller receives it.
         retObj.IsNewObjectFlag = True
         Return DirectCast(retObj, IFAR700ARTransaction)
      End Function

      Public Sub Remove(ByVal Item As IFAR700ARTransaction) Implements IFAR700ARTransactions.Remove
         MyBase.Remove(DirectCast(Item, IBusinessObject))
      End Sub

      Protected Overrides Sub InitializeSchema()
         Dim txnNumberInfo, glTxnNumberInfo As LongValuePropertyInfo
         Dim schema As ISchema = New Schema()

         schema.Name = _ListInterface.FullName
         schema.ItemCaption = "FAR700 AR Transaction"
         ' Each property below maps a name to one column of this table.
         schema.TableName = "FAR700_FAR_TXN"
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
            ' KeyPosition 1 here and 2 on the transaction number form a two-part key, the same
            ' pair that Fill filters on.
            .KeyPosition = 1
            ' The bounds allow up to twelve digits on either side of zero, from -999999999999 to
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
            .Caption = "AR Txn Number"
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

         ' No KeyPosition is set, so the GL transaction number is a required column outside the
         ' key.
         glTxnNumberInfo = New LongValuePropertyInfo()
         With glTxnNumberInfo
            .Name = "GLTransactionNumber"
            .ColumnName = "GL_TXN_NO"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "GL Txn Number"
            .Description = "This value property displays the GL transaction number."
            .IsValueType = True
            .IsRequired = True
            .MinValue = -999999999999L
            .MaxValue = 999999999999L
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "NUMERIC_ID"
         End With
         schema.Add(CType(glTxnNumberInfo, IPropertyInfo))
         Schemas.Add(schema)
      End Sub


      Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
         Dim itemType As Type = App.GetAPITypeForInterface(GetType(IFAR700ARTransaction))
         ' Looks for a public static PropertyDescriptors method on the resolved item type;
         ' FlattenHierarchy lets an inherited one be found too.
         Dim getPropertyDescriptors As Reflection.MethodInfo = itemType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
         If getPropertyDescriptors Is Nothing Then
            ' When no such method exists, it falls back to the plain TypeDescriptor property set
            ' of the item type.
            Return TypeDescriptor.GetProperties(itemType)
         Else
            ' Invokes the static method with no instance and no arguments; for FAR700ARTransaction
            ' this returns its bindable properties in key-first order.
            Return DirectCast(getPropertyDescriptors.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
         End If
      End Function
   End Class
End Namespace
