' Lists the award programs of the current organization and organization unit that are active, web
' enabled and inside their web display window on the server's current date. They are returned as
' id and name pairs sorted by name, and the list is stored in the code cache. FillList builds the
' SQL as text, runs it through GetData and shortens long names.
Imports CALNENIX.DataAccess
Imports CALNENIX.SqlObjects
Imports CALNENIX.CommunicationLayer.Contracts
Imports CALNENIX.Interfaces
Imports CALNENIX.Common
Imports System.Text


Namespace API.Core
''' -----------------------------------------------------------------------------
''' <summary>
''' The Web Enabled Award Program list.
''' </summary>
''' -----------------------------------------------------------------------------
<Serializable(), ComponentModel.TypeConverter(GetType(CALNENIX.API.Core.CodeConverter)), ComponentModel.Bindable(True), ComponentModel.ListBindable(True)> _
Public Class WebEnabledAwardPrograms
	Inherits Code

#Region "Constructors"

	Sub New(ByVal oBusinessContext As BusinessContext)

		MyBase.New(oBusinessContext)

	End Sub

#End Region

	Protected Overrides Sub FillList()
		Dim oList As CodeList
		Dim oResult As IResultSet
		Dim oRow As DataRow
		Dim oResultDataTable As DataTable
		Dim cValueMember As String
		Dim cDisplayMember As String
		Dim cTABLE_NAME As String
		Dim sSql As New StringBuilder



    cValueMember = "Award_Id"
		cDisplayMember = "Award_Name"
		cTABLE_NAME = "AWD_PROGRAM"

    ' Single quotes in the organization ids are doubled before they are embedded. A program shows
    ' from WEB_DISPLAY_BEGIN_DATE onward, and a null end date keeps it shown with no end. Both
    ' dates are compared against the server date in Functions.InvariantDateFormat form.
    sSql.Append("select " & cValueMember & ", " & cDisplayMember & " from " & cTABLE_NAME & " where " & " ORG_ID = " & "'" & Replace(BusinessContext.OrgId, "'", "''") & "'" & " AND " & " ORG_UNIT_ID = '" & Replace(BusinessContext.OrgUnitId, "'", "''") & "' AND " & " WEB_ENABLED_FLAG ='" & "Y" & "' AND " & " ACTIVE_FLAG='Y' AND " & " WEB_DISPLAY_BEGIN_DATE <= '" & Functions.InvariantDateFormat([Global].App.ServerDateTime.Date) & "' AND " & " ( WEB_DISPLAY_END_DATE IS NULL OR WEB_DISPLAY_END_DATE >= '" & Functions.InvariantDateFormat([Global].App.ServerDateTime.Date) & "')" & " Order by " & cDisplayMember)


    oResult = [Global].App.GetData(New CALNENIX.DataAccess.SimpleRequest(cTABLE_NAME, sSql.ToString, Nothing))

		oResultDataTable = oResult.Unpack.Tables(0)
    oList = New CodeList

    For Each oRow In oResult.Unpack.Tables(0).Rows


      ' Names of 80 characters or more are cut to 80 characters plus " ...".
      If oRow(cDisplayMember).ToString.Length() >= 80 Then
        oList.Add(oRow(cValueMember), oRow(cDisplayMember).ToString.Substring(0, 80) & " ...")
      Else
        oList.Add(oRow(cValueMember), oRow(cDisplayMember))
      End If
    Next
    [Global].App.CodeCache.Store(HashKey, oList)

  End Sub
End Class

End Namespace
