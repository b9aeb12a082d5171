#Region " Imports "
Imports System.Runtime.Serialization

Imports System.Data
Imports CALNENIX.Common
Imports System.Text

Imports CALNENIX.DataAccess
Imports CALNENIX.Interfaces

#End Region

Namespace CustomerInfo
  ''' <summary>
  ''' Customer communications class
  ''' </summary>
  ''' <remarks></remarks>
  <Serializable()>
  Public Class CustomerCommunications
    Inherits Generated.CustomerInfo.CustomerCommunications


#Region " Constructors "

    ' https://stackoverflow.com/questions/6556321/why-should-serializable-classes-have-a-parameterless-constructor-according-to-ms
    ' PROJ-8260 First, a bit of background. Classes that inherit from BusinessObject or EntitlementBase implement the ISerializable interface. 
    'This allows the developer to choose exactly which data members get used during serialization. 
    'By implementing the interface, the class is required to provide an empty constructor, albeit with Protected scope. The purpose of this 
    ' constructor is to allow derived classes to call its base class constructor to initialize the serialized state of the base object. 
    Public Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)

      'New initializations here
    End Sub

    ''' <summary>
    ''' New() constructor.
    ''' </summary>
    ''' <remarks>
    ''' WARNING - Do not modify this procedure, or any other constructors
    ''' </remarks>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' New() constructor.
    ''' </summary>
    ''' <param name="OrgId">API Org Id</param>
    ''' <param name="OrgUnitId">API OrgUnit Id</param>
    ''' <remarks>
    ''' WARNING - Do not modify this procedure, or any other constructors
    ''' </remarks>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

      MyBase.New(OrgId, OrgUnitId)

    End Sub

    ''' <summary>
    ''' New() constructor
    ''' </summary>
    ''' <param name="Name">Name of the object</param>
    ''' <param name="ParentObject">Parent BusinessObject object</param>
    ''' <remarks>
    ''' WARNING - Do not modify this procedure, or any other constructors
    ''' </remarks>
    Public Sub New(ByVal Name As String,
                   ByVal ParentObject As Core.IBusinessObject)

      MyBase.New(Name, ParentObject)

    End Sub

#End Region

#Region " Public Functions "

    ''' <summary>
    ''' Returns Delete statements
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetDeleteCommands() As IRequestSet
      Dim sql As StringBuilder
      Dim request As IRequest = Nothing
      Dim dt As DataTable = Nothing
      Dim dr As DataRow = Nothing
      ' The base delete requests come first in the set, and the history updates are appended after
      ' them.
      Dim commandSet As IRequestSet = MyBase.GetDeleteCommands()

      ' GetChanges returns Nothing when no communication rows were deleted, which the check below
      ' handles.
      dt = Dataset.Tables("cus_communication").GetChanges(DataRowState.Deleted)

      If dt IsNot Nothing Then

        For i As Integer = 0 To dt.Rows.Count - 1

          ' A deleted row only exposes its Original version, so every column below is read with
          ' DataRowVersion.Original.
          dr = dt.Rows(i)

          sql = New StringBuilder
          sql.Append(String.Format("UPDATE CUS_COMM_HISTORY SET ADDOPER={0}",
                                   QuoteString(AddModOperatorAlias)))

          ' The subquery picks the highest history ID for this customer, type and location, so
          ' only the latest history entry is stamped. If no history row matches, the update
          ' changes nothing.
          sql.Append(String.Format(" WHERE CUS_COMM_HISTORY_ID=" &
                                   "(SELECT MAX(CUS_COMM_HISTORY_ID) FROM CUS_COMM_HISTORY " &
                                   "WHERE MASTER_CUSTOMER_ID={0} AND SUB_CUSTOMER_ID={1} " &
                                   "AND COMM_TYPE_CODE={2} AND COMM_LOCATION_CODE = {3})",
                                   QuoteString(CType(dr.Item("MASTER_CUSTOMER_ID", DataRowVersion.Original), String)),
                                   dr.Item("SUB_CUSTOMER_ID", DataRowVersion.Original),
                                   QuoteString(CType(dr.Item("COMM_TYPE_CODE", DataRowVersion.Original), String)),
                                   QuoteString(CType(dr.Item("COMM_LOCATION_CODE", DataRowVersion.Original), String))))

          ' One request is added for each deleted communication row.
          request = New SimpleRequest("AddOperUpdate", sql.ToString, Nothing)

          commandSet.Add(request)

        Next

      End If

      ' With no deleted rows this is just the base delete commands.
      Return commandSet
    End Function

#End Region

  End Class

End Namespace
