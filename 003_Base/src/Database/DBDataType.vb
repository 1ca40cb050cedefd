Namespace Database
    ''' <summary>
    ''' ColumnType maps every member except TimeStamp, so AddParameter throws for TimeStamp.
    ''' </summary>
    Public Enum DBDataType
        BigInt
        Binary
        Bit
        [Char]
        [Date]
        DateTime
        [Decimal]
        [Double]
        Int
        Text
        [VarChar]
        [NVarChar]
        Time
        [TimeStamp]
    End Enum
End Namespace
