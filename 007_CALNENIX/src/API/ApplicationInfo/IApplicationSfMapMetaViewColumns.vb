' Sets out the typed collection of view columns. It has an Int32 indexer and Add, AddNew,
' CreateNew and Remove typed to IApplicationSfMapMetaViewColumn.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationSfMapMetaViewColumns classes implement.
  ''' </summary>
  Public Interface IApplicationSfMapMetaViewColumns
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Int32) As CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaViewColumn
    ''' <summary>
    ''' Fill takes three strings that line up with the Application, ModelName and ColumnName
    ''' properties of IApplicationSfMapMetaViewColumn.
    ''' </summary>
    Overloads Sub Fill(ByVal Application As String, ByVal ModelName As String, ByVal ColumnName As String)
    Overloads Function Add(Item As CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaViewColumn) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaViewColumn
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaViewColumn
    Overloads Sub Remove(Item As CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaViewColumn)
  End Interface
End Namespace
