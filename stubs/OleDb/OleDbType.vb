' Stand-in for System.Data.OleDb.OleDbType (the part of the enumeration the code uses; the values are OLE DB's
' DBTYPE codes).
Public Enum OleDbType
    [Integer] = 3
    [Decimal] = 14
    [Char] = 129
    VarChar = 200
    VarWChar = 202
End Enum
