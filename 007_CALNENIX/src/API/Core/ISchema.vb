#Region " Imports "

Imports CALNENIX.Enumerations

' Using a namespace allows us to bring various components together
' under a single heirarchy.
Namespace API.Core

#End Region

    ''' <summary>
    ''' The schema is itself a property list; the read-only lists below group its properties by
    ''' category, such as key, value, relationship and code properties.
    ''' </summary>
    Public Interface ISchema
        Inherits IPropertyInfoList

#Region " Public Properties "

        '**************************************************************************
        '** 
        '** Name        - A string that contains this schema objects name.
        '** 
        '** TableName   - A string that contains the name of the table in 
        '**                       the database.
        '** 
        '** PrefetchSchemas    - A string that contains a comma separated list
        '**                       of schemas that will be linked to this one
        '**                       on demand fills. It also determines which
        '**                       schemas will be loaded to be validated during
        '**                       the schema initialization process.
        '** 
        '** ItemCaption - A translateable caption that will be 
        '**                      displayed to the user whenever a 
        '**                      reference is made to this caption
        '**                      (individualy). i.e. SELECT CHAPTER
        '** 
        '** UsePrimarySearchGroup - A boolean that determines whether or 
        '**                      not to take into consideration the
        '**                      primary property search group (for indexing)
        '**                      when performing database filters.
        '** 
        '**************************************************************************
        Property Name() As String
        ''' <summary>
        ''' TableName is the database name and can differ from Name, which
        ''' ISchemaCollection.Contains uses to identify the schema.
        ''' </summary>
        Property TableName() As String
        ''' <summary>
        ''' This is one comma-separated string, so a schema name listed in it cannot contain a
        ''' comma. The same list also decides which schemas are loaded for validation at
        ''' initialization, so editing it changes both on-demand linking and validation.
        ''' </summary>
        Property PrefetchSchemas() As String
        Property ItemCaption() As String
        Property UsePrimarySearchGroup() As Boolean
        Property DatabaseObjectType() As DatabaseObjectTypeEnum

#End Region

#Region " Public Read Only Properties "

        '**************************************************************************
        '** 
        '** CustomProperties %CATEGORY% - A collection of custom properties 
        '**                               used to subsides and extend the original
        '**                               schema.
        '** 
        '** PrimaryKeys     %CATEGORY% - A collection of Properties that
        '**                              make up the primary key of the 
        '**                              given table.
        '** 
        '** Values          %CATEGORY% - A collection of Non Primary Key and
        '**                              Non Relationship Properties.
        '** 
        '** Relationships    %CATEGORY% - A collection of Properties that
        '**                              relate to another schema.
        '** 
        '** UniqueProperties %CATEGORY% - A collection of Properties that
        '**                              create unique keys within the 
        '**                              given table.
        '** 
        '** CodeProperties  %CATEGORY% - A collection of properties that are
        '**                              linked to code tables.
        '** 
        '** UniqueConstraints    %CATEGORY% - A collection of Property 
        '**                                   collections each representing
        '**                                   a unique constraint defined
        '**                                   in the current database.
        '** 
        '** AutoNumberedProperties %CATEGORY% - A collection of properties
        '**                                     which are auto numbered.
        '** 
        '**************************************************************************
        ReadOnly Property CustomProperties() As IPropertyInfoList
        ''' <summary>
        ''' This is a property list rather than a single property, so a composite key holds one
        ''' entry per key column.
        ''' </summary>
        ReadOnly Property PrimaryKey() As IPropertyInfoList
        ReadOnly Property ValueProperties() As IPropertyInfoList
        ReadOnly Property Relationships() As IPropertyInfoList
        ReadOnly Property UniqueProperties() As IPropertyInfoList
        ReadOnly Property CodeProperties() As IPropertyInfoList
        ''' <summary>
        ''' Names of the properties whose column a code property's list is filtered by.
        ''' </summary>
        ReadOnly Property RelatedCodeProperties() As Specialized.StringCollection
        ''' <summary>
        ''' UniqueProperties is a flat list. UniqueConstraints keeps one list per database
        ''' constraint, so a two-column unique constraint appears here as a single entry holding two
        ''' properties.
        ''' </summary>
        ReadOnly Property UniqueConstraints() As IPropertyInfoListCollection
        ReadOnly Property AutoNumberedProperties() As IPropertyInfoList
        ''' <summary>
        ''' The property of this schema with the given name (or column name), as Item gives it.
        ''' </summary>
        ReadOnly Property PropertyInfo(ByVal Name As String) As IPropertyInfo
        ''' <summary>
        ''' The schema's own property list, to which the generated schemas add their properties.
        ''' </summary>
        ReadOnly Property PropertyInfoList() As IPropertyInfoList

#End Region

#Region " Public Methods "

        '**************************************************************************
        '** 
        '** CreateTable - This method returns a datatable object that matches
        '**               the current schema.
        '** 
        '**************************************************************************
        Function CreateTable() As Data.DataTable

        '**************************************************************************
        '** 
        '** Find        - Given a property path, this method will look for the 
        '**               corresponding property and return it. If the property
        '**               path leads through a multi valued property level, it will
        '**               return nothing.
        '** 
        '**************************************************************************
        Function Find(ByVal PropertyPath As String) As IPropertyInfo

        '**************************************************************************
        '** 
        '** FindAll     - Given a property path, this method will 
        '**               look for the corresponding property and return it. 
        '**               If the property path leads through a 
        '**               multi valued property level, it will not return nothing.
        '** 
        '**************************************************************************
        Function FindAll(ByVal PropertyPath As String) As IPropertyInfo

        '**************************************************************************
        '** 
        '** GetPropertyToColumnMap - This method is used to return a hashtable
        '**                          which represents the column names associated 
        '**                          with their corresponding property path in 
        '**                          this schema and all of its physical descendents.
        '**                          The column names comparison is case insensative
        '**                          and therefore all column names will always be
        '**                          stored and retrieved in upper case.
        '** 
        '**************************************************************************
        Function GetPropertyToColumnMap() As Hashtable

        '**************************************************************************
        '** 
        '** GetColumnToPropertyMap - This method is used to return a hashtable
        '**                          which represents the property path associated 
        '**                          with their corresponding column names 
        '**                          in this schema and all of its 
        '**                          physical descendents. The column names
        '**                          comparison is case insensative and therefore
        '**                          all column names will always be stored and
        '**                          retrieved in upper case.
        '** 
        '**************************************************************************
        Function GetColumnToPropertyMap() As Hashtable

        '**************************************************************************
        '** 
        '** GetPriorityBasedColumnList - This method is used to return an arraylist
        '**                              which represents the column names
        '**                              as they are found in the database which 
        '**                              match the specified in memory data fill priority.
        '** 
        '**************************************************************************
        Function GetPriorityBasedColumnList(ByVal priority As DatabasePropertyLoadPriority) As ArrayList


#End Region

    End Interface

    ''' <summary>
    ''' Schemas are added and removed as objects but looked up by name through Contains. A caller
    ''' checking for a duplicate before Add must pass the schema's Name, not the object.
    ''' </summary>
    Public Interface ISchemaCollection
        Inherits ICollection

#Region " Public Methods "

        '**************************************************************************
        '** 
        '** Add      - Adds the specified schema object to this schema catalog. 
        '** 
        '** Remove   - Removes the specified schema object to this schema catalog. 
        '** 
        '** Contains - Returns true if the specified schema name is registered
        '**            within this schema collection. Returns false if no schema
        '**            is present which is identified by the given name.
        '** 
        '**************************************************************************
        Function Add(ByVal Item As ISchema) As Integer
        Sub Remove(ByVal Item As ISchema)
        ''' <summary>
        ''' This takes the schema's Name, not its TableName; the two can differ.
        ''' </summary>
        Function Contains(ByVal Name As String) As Boolean
        Default ReadOnly Property Item(ByVal Index As Integer) As ISchema
        Default ReadOnly Property Item(ByVal Name As String) As ISchema

#End Region

    End Interface

End Namespace
