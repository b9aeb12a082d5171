Option Explicit On
Imports System
Imports CALNENIX.API.Core
Imports CALNENIX.API.Base.Interfaces
Imports CALNENIX.API.AwardInfo
Imports Milerel.DataServices.BL.BusinessLibrary


Namespace AwardInfo
''' <summary>
''' Web link of an award program. Its only rule is the sort order given to new links.
''' </summary>
<Serializable()> _
Public Class AwardProgramLink
  Inherits CALNENIX.API.Generated.AwardInfo.AwardProgramLink

#Region " Constructors "

#Region " Deserialization "
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
    ByVal context As System.Runtime.Serialization.StreamingContext)

    MyBase.New(info, context)

    ' Insert code here to handle any custom fields added to the class that
    ' may require special handling during serialization or deserialization

  End Sub
#End Region

#Region " Overloaded - New "
  ''' <summary>
  ''' Create a new empty object.
  ''' </summary>
  ''' <remarks>For use by serialization routines.  Parent collection cannot be defined.</remarks>
  Public Sub New()
    MyBase.New()

    'Insert any code required to set defaults or initialize the object here.
  End Sub

  ''' <summary>
  ''' Creates a new object in a parent collection.
  ''' </summary>
  ''' <param name="Container">Reference to parent collection.</param>
  ''' <remarks></remarks>
  Public Sub New(ByVal Container As IBusinessObjectCollection)
    MyBase.New(Container)

    'Insert any code required to set defaults or initialize the object here.
  End Sub

  ''' <summary>
  ''' Creates a new object in a parent collection, populated from a data row.
  ''' </summary>
  ''' <param name="Container">Reference to parent collection.</param>
  ''' <param name="Row">Reference to data row.</param>
  ''' <remarks></remarks>
  Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
    MyBase.New(Container, Row)

    'Insert any code required to set defaults or initialize the object here.
  End Sub

  ''' <summary>
  ''' Create a new empty object using the provided schema.
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)

    'Insert any code required to set defaults or initialize the object here.
  End Sub

#End Region

#End Region


#Region " Interfaced Methods "

#Region " Parent Overridden "

  Public Overrides Sub SetDefaults()
    MyBase.SetDefaults()

    ' New links go after the current last one: orders 1, 2 and 4 give 5. An empty list gives 1.
    Me.SortOrder = GetMaxSortOrder() + 1
  End Sub
#End Region

#End Region


#Region "Private Methods"
  Private Function GetMaxSortOrder() As Integer
    ' Within an award program parent, the collection is used, reading SortOrder late-bound.
    ' Without such a parent, the highest order is read from AWD_PROGRAM_LINK for this AwardId, and
    ' ISNULL makes an award with no links return 0.
    If Me.ParentObject IsNot Nothing AndAlso TypeOf (Me.ParentObject) Is IAwardProgram Then
      Dim plCol = DirectCast(ParentObject, IAwardProgram)
      Return CInt(plCol.Links.Cast(Of Object).Select(Function(obj) obj.SortOrder).Max)
    End If
    Return AwardCommon.ExecuteSQLAndReturnSingleValue(Of Integer)(String.Format("SELECT ISNULL(MAX(SORT_ORDER),0) MAX_SORT_ORDER FROM AWD_PROGRAM_LINK WHERE AWARD_ID={0} ", AwardId))
  End Function
#End Region


End Class
End Namespace
