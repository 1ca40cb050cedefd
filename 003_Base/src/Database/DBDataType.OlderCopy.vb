' Lists SQL column data types, numbered from zero in declaration order.
Imports MySql.Data.MySqlClient

Namespace Database

Public Enum DBDataType
    BigInt
    Binary
    Bit
    [Char]
    [Date]
    Time
    [DateTime]
    [Decimal]
    [Double]
    Int
    Text
    VarChar
    NVarChar
End Enum


End Namespace
