''' <summary>
''' Values follow declaration order, Access 0 to MySql 4, so inserting a member shifts the later
''' ones.
''' </summary>
Public Enum eDBType
    Access
    SqlServer
    Oracle
    Excel
    MySql
End Enum

Public Enum AddAttributesOption
    NoAttributes
    AllQualifyingAttributes
    PromptAttributes
    ForceAttributes
End Enum
''' <summary>
''' Field types as set by clsMDABuilder.ISetFldTyp from a column's data type name.
''' </summary>
Public Enum eFldType
    [String]
    Number
    DateTime
    [Integer]
End Enum
