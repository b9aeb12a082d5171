' Bit flags that can be combined; All (-1) sets every bit, EPassword included.
Namespace API.Core
<Flags()> _
Public Enum XmlSerializationPropertyTypes
    None = 0
    PrimaryKeys = 1
    Data = 2
    AuditProperties = 4
    EPassword = 8
    All = -1
End Enum
End Namespace
