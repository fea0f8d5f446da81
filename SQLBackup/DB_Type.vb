''' <summary>
''' Engine a connector structure is made for; SQLiteScript passes it to SQLite.SQL_Connectors.
''' </summary>
Public Enum DB_Type
    MySQL
    SQLite
End Enum
