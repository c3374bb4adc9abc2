''' <summary>
''' Names three retrieval modes, numbered 0 to 2: keys, values, or both.
''' </summary>
Friend Enum IniItemTypeEnum
    GetKeys = 0
    GetValues = 1
    GetKeysAndValues = 2
End Enum
