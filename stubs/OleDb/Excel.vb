Imports System.IO
Imports System.Text.RegularExpressions
Imports ExcelDataReader
Imports Mono.Data.Sqlite

' Part of the System.Data.OleDb stand-in: what the ACE/Jet providers do with an Excel workbook. ExcelDataReader
' reads every sheet, which is copied into an in-memory SQLite as table "SheetName$" (HDR=Yes: the first row names
' the columns; HDR=No: they are F1..Fn), so that the query runs there as written ([Sheet$] brackets included).
Friend Module Excel

    Friend Function Abrir(ByVal archivo As String, ByVal propiedades As String) As SqliteConnection
        ' Without HDR in the extended properties, the first row is read as data here, unlike the
        ' ACE provider, whose default is HDR=Yes.
        Dim conHdr As Boolean = Regex.IsMatch(propiedades, "HDR\s*=\s*Yes", RegexOptions.IgnoreCase)
        ' The sheets are copied into memory, so INSERT or UPDATE through this connection never
        ' reaches the workbook, unlike the ACE provider, which writes them to the file.
        Dim db As New SqliteConnection("Data Source=:memory:")
        db.Open()
        Using st As Stream = File.Open(archivo, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Using rd As IExcelDataReader = ExcelReaderFactory.CreateReader(st)
                Do
                    Dim filas As New List(Of Object())
                    While rd.Read()
                        Dim f(rd.FieldCount - 1) As Object
                        rd.GetValues(f)
                        filas.Add(f)
                    End While
                    CopiarHoja(db, rd.Name & "$", rd.FieldCount, filas, conHdr)
                Loop While rd.NextResult()
            End Using
        End Using
        Return db
    End Function

    Private Sub CopiarHoja(ByVal db As SqliteConnection, ByVal tabla As String, ByVal columnas As Integer, ByVal filas As List(Of Object()), ByVal conHdr As Boolean)
        Dim nombres As New List(Of String)
        For i As Integer = 0 To columnas - 1
            Dim n As String = ""
            If conHdr AndAlso filas.Count > 0 AndAlso filas(0)(i) IsNot Nothing Then n = Convert.ToString(filas(0)(i)).Trim()
            If n = "" Then n = "F" & (i + 1)
            nombres.Add("""" & n.Replace("""", """""") & """")
        Next
        If conHdr AndAlso filas.Count > 0 Then filas.RemoveAt(0)
        If columnas = 0 Then nombres.Add("F1")
        Dim nombreTabla As String = """" & tabla.Replace("""", """""") & """"
        Using cmd As New SqliteCommand("CREATE TABLE " & nombreTabla & " (" & String.Join(", ", nombres) & ")", db)
            cmd.ExecuteNonQuery()
        End Using
        If columnas = 0 Then Exit Sub
        Using tr As SqliteTransaction = db.BeginTransaction()
            Dim marcas As New List(Of String)
            For i As Integer = 0 To columnas - 1
                marcas.Add("@c" & i)
            Next
            Using cmd As New SqliteCommand("INSERT INTO " & nombreTabla & " VALUES (" & String.Join(", ", marcas) & ")", db, tr)
                For Each f As Object() In filas
                    cmd.Parameters.Clear()
                    For i As Integer = 0 To columnas - 1
                        cmd.Parameters.AddWithValue("@c" & i, If(f(i), DBNull.Value))
                    Next
                    cmd.ExecuteNonQuery()
                Next
            End Using
            tr.Commit()
        End Using
    End Sub
End Module
