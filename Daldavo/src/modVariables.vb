''' <summary>
''' Holds two shared object references, reachable from anywhere in the assembly without
''' qualification.
''' </summary>
Module modVariables
    Public m_objForm As clsFormObjects
    Public m_objCommon As clsCommonObject
End Module
