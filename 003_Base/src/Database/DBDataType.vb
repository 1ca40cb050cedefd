Namespace Database
    ''' <summary>
    ''' The members after TimeStamp are the other names callers use for the same types; ColumnType
    ''' maps by value, so an alias maps like the member it equals.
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
        Int32 = Int
        [Integer] = Int
        Integer_4Byte = Int
        SQ_INTEGER = Int
        M_ID = Int
        _int = Int
        [String] = [VarChar]
        Str = [VarChar]
        SQ_VARCHAR = [VarChar]
        _char = [Char]
        DateTime_DateAndTime = DateTime
        SQ_DATETIME = DateTime
        dtzTimeStamp = [TimeStamp]
        Datum = [Date]
        _date = [Date]
        Date_ = [Date]
        Date_DateOnly = [Date]
        SQ_DATE = [Date]
        dtzDate = [Date]
        SQ_DOUBLE = [Double]
        dblFloat = [Double]
        DateAsTime = Time
        SQ_TIME = Time
        ByteArray = Binary
    End Enum
End Namespace
