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
