Imports System.Text
Imports System.Text.RegularExpressions
Imports MySqlConnector

' Part of the System.Data.OleDb stand-in: what SQL Server (SQLOLEDB) would do with the command texts the code sends,
' done by MariaDB.
' - "proc args" / "EXEC proc args" -> CALL proc(...): @Name=value matched by name (case-insensitive) against the
'   procedure's parameters (information_schema.PARAMETERS, kept per procedure), bare values by position, ? filled in
'   order from the command's parameters, left-out parameters NULL, OUT parameters not given -> throwaway variables.
' - CommandType.StoredProcedure -> CALL proc(...) binding the parameters by position; Output values read back.
' - The setup wizard's T-SQL: select ISNULL(db_id('x'), 0); CREATE DATABASE x ON (...) LOG ON (...);
'   insert T values (...); convert(datetime, '...', 20); [name].
' - Anything else goes as it is (the setup scripts' batches).
Friend Module SqlServer

    Private ReadOnly _Procedimientos As New Dictionary(Of String, List(Of String()))(StringComparer.OrdinalIgnoreCase)

    ' Words that start a statement: a text that starts with one of them is no procedure call.
    Private ReadOnly _Sentencias As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "SELECT", "INSERT", "UPDATE", "DELETE", "REPLACE", "CREATE", "DROP", "ALTER", "TRUNCATE", "RENAME", "SET",
        "CALL", "USE", "DECLARE", "BEGIN", "START", "COMMIT", "ROLLBACK", "WITH", "SHOW", "DESCRIBE", "EXPLAIN",
        "GRANT", "REVOKE", "LOCK", "UNLOCK", "FLUSH", "DO", "LOAD", "VALUES", "TABLE", "IF", "SIGNAL"}

    Friend Function Traducir(ByVal cmd As OleDbCommand, ByVal cn As MySqlConnection, ByVal salidas As List(Of KeyValuePair(Of OleDbParameter, String))) As MySqlCommand
        Dim m As New MySqlCommand("", cn)
        If cmd.CommandType = CommandType.StoredProcedure Then
            ArmarCall(m, cmd.CommandText.Trim(), Nothing, cmd.Parameters, salidas)
            Return m
        End If
        Dim t As String = TSql(cmd.CommandText)
        Dim l As Match = Regex.Match(t, "^(EXEC(?:UTE)?\s+)?([A-Za-z_][\w.$]*)(.*)$", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
        If l.Success AndAlso (l.Groups(1).Success OrElse Not _Sentencias.Contains(l.Groups(2).Value)) Then
            ArmarCall(m, l.Groups(2).Value, Argumentos(l.Groups(3).Value), cmd.Parameters, salidas)
            Return m
        End If
        ' A script that makes or drops procedures or databases: the kept parameter lists may be out of date.
        If Regex.IsMatch(t, "\b(PROCEDURE|DATABASE|SCHEMA)\b", RegexOptions.IgnoreCase) Then
            SyncLock _Procedimientos
                _Procedimientos.Clear()
            End SyncLock
        End If
        m.CommandText = t
        For Each p As OleDbParameter In cmd.Parameters
            m.Parameters.Add(New MySqlParameter() With {.Value = Valor(p)})
        Next
        Return m
    End Function

    ''' <summary>The wizard's T-SQL in MariaDB's words; other text comes back as it was.</summary>
    Private Function TSql(ByVal t As String) As String
        t = t.Trim().TrimEnd(";"c).Trim()
        Const Literal As String = "'(?:[^']|'')*'"
        Dim db As Match = Regex.Match(t, "^select\s+ISNULL\s*\(\s*db_id\s*\(\s*(" & Literal & ")\s*\)\s*,\s*0\s*\)$", RegexOptions.IgnoreCase)
        If db.Success Then Return "SELECT COUNT(*) FROM information_schema.SCHEMATA WHERE SCHEMA_NAME = " & db.Groups(1).Value
        t = Regex.Replace(t, "^(CREATE\s+DATABASE\s+\S+)\s+ON\s*\(.*$", "$1", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If Regex.IsMatch(t, "^insert\s+(?!into\b)", RegexOptions.IgnoreCase) Then
            ' T-SQL literals know no backslash escapes: MariaDB's must keep a backslash as it is.
            t = "INSERT INTO " & Regex.Replace(t.Substring(6).TrimStart(), Literal, Function(x) x.Value.Replace("\", "\\"))
        End If
        t = Regex.Replace(t, "convert\s*\(\s*datetime\s*,\s*(" & Literal & ")\s*,\s*\d+\s*\)", "$1", RegexOptions.IgnoreCase)
        ' [name] -> `name`, leaving quoted text and comments alone.
        Return Regex.Replace(t, Literal & "|""(?:[^""]|"""")*""|`[^`]*`|--[^\n]*|/\*.*?\*/|\[([^\[\]]*)\]",
                             Function(x) If(x.Groups(1).Success, "`" & x.Groups(1).Value & "`", x.Value), RegexOptions.Singleline)
    End Function

    ''' <summary>The arguments after the procedure name, split at the commas outside quotes and parentheses.</summary>
    Private Function Argumentos(ByVal texto As String) As List(Of String)
        Dim lista As New List(Of String)
        Dim actual As New StringBuilder()
        Dim comillas As Boolean
        Dim nivel As Integer
        For Each c As Char In texto
            If c = "'"c Then comillas = Not comillas
            If Not comillas Then
                If c = "("c Then nivel += 1
                If c = ")"c Then nivel -= 1
                If c = ","c AndAlso nivel = 0 Then
                    lista.Add(actual.ToString().Trim())
                    actual.Clear()
                    Continue For
                End If
            End If
            actual.Append(c)
        Next
        If actual.ToString().Trim() <> "" OrElse lista.Count > 0 Then lista.Add(actual.ToString().Trim())
        Return lista
    End Function

    ''' <summary>Builds CALL proc(...). args Nothing = CommandType.StoredProcedure (the parameters by position).</summary>
    Private Sub ArmarCall(ByVal m As MySqlCommand, ByVal nombre As String, ByVal args As List(Of String), ByVal parametros As OleDbParameterCollection, ByVal salidas As List(Of KeyValuePair(Of OleDbParameter, String)))
        Dim partes() As String = nombre.Replace("`", "").Split("."c)
        Dim proc As String = partes(partes.Length - 1)
        Dim esquema As String = Nothing
        If partes.Length > 1 AndAlso Not partes(0).Equals("dbo", StringComparison.OrdinalIgnoreCase) Then esquema = partes(0)
        Dim defs As List(Of String()) = ParametrosDe(m.Connection, esquema, proc)

        Dim valores As New List(Of String)
        If args Is Nothing Then
            For Each p As OleDbParameter In parametros
                valores.Add(Marca(m, Valor(p)))
            Next
        Else
            Dim signo As Integer = 0
            Dim posicion As Integer = 0
            For Each a As String In args
                Dim nm As Match = Regex.Match(a, "^@(\w+)\s*=\s*(.*)$", RegexOptions.Singleline)
                Dim v As String = If(nm.Success, nm.Groups(2).Value.Trim(), a)
                Dim expr As String
                If v = "?" Then
                    If signo >= parametros.Count Then Throw New InvalidOperationException("No value given for one or more required parameters.")
                    expr = Marca(m, Valor(parametros(signo)))
                    signo += 1
                ElseIf Regex.IsMatch(v, "^N?'.*'$", RegexOptions.Singleline) Then
                    expr = Marca(m, v.Substring(v.IndexOf("'"c) + 1, v.Length - v.IndexOf("'"c) - 2).Replace("''", "'"))
                Else
                    expr = v
                End If
                Dim i As Integer = posicion
                If nm.Success AndAlso defs.Count > 0 Then
                    i = defs.FindIndex(Function(d) d(0).Equals(nm.Groups(1).Value, StringComparison.OrdinalIgnoreCase))
                    If i < 0 Then Throw New InvalidOperationException("@" & nm.Groups(1).Value & " is not a parameter for procedure " & proc & ".")
                Else
                    posicion += 1
                End If
                While valores.Count <= i
                    valores.Add(Nothing)
                End While
                valores(i) = expr
            Next
        End If

        Dim previos As New StringBuilder()
        Dim lista As New List(Of String)
        For i As Integer = 0 To Math.Max(defs.Count, valores.Count) - 1
            Dim modo As String = If(i < defs.Count, defs(i)(1), "IN")
            Dim v As String = If(i < valores.Count, valores(i), Nothing)
            If modo = "IN" Then
                lista.Add(If(v, "NULL"))
            Else
                Dim variable As String = "@_v" & i
                If modo = "INOUT" AndAlso v IsNot Nothing Then previos.Append("SET " & variable & " = " & v & "; ")
                lista.Add(variable)
                If args Is Nothing AndAlso i < parametros.Count AndAlso parametros(i).Direction <> ParameterDirection.Input Then
                    salidas.Add(New KeyValuePair(Of OleDbParameter, String)(parametros(i), variable))
                End If
            End If
        Next
        m.CommandText = previos.ToString() & "CALL " & If(esquema Is Nothing, "", "`" & esquema & "`.") & "`" & proc & "`(" & String.Join(", ", lista) & ")"
    End Sub

    ''' <summary>Adds a value as a parameter of the MariaDB command and gives its marker.</summary>
    Private Function Marca(ByVal m As MySqlCommand, ByVal valor As Object) As String
        Dim nombre As String = "@_a" & m.Parameters.Count
        m.Parameters.AddWithValue(nombre, valor)
        Return nombre
    End Function

    Private Function Valor(ByVal p As OleDbParameter) As Object
        If p.Value Is Nothing Then Return DBNull.Value
        Return p.Value
    End Function

    ''' <summary>The procedure's parameters in order, as {name, IN|OUT|INOUT}; kept once found.</summary>
    Private Function ParametrosDe(ByVal cn As MySqlConnection, ByVal esquema As String, ByVal proc As String) As List(Of String())
        Dim clave As String = cn.DataSource & "|" & If(esquema, cn.Database) & "|" & proc
        Dim defs As List(Of String()) = Nothing
        SyncLock _Procedimientos
            If _Procedimientos.TryGetValue(clave, defs) Then Return defs
        End SyncLock
        defs = New List(Of String())
        Using q As New MySqlCommand("SELECT PARAMETER_NAME, PARAMETER_MODE FROM information_schema.PARAMETERS " &
                                    "WHERE SPECIFIC_SCHEMA = IFNULL(@esquema, DATABASE()) AND SPECIFIC_NAME = @proc " &
                                    "AND ROUTINE_TYPE = 'PROCEDURE' ORDER BY ORDINAL_POSITION", cn)
            q.Parameters.AddWithValue("@esquema", If(esquema, DBNull.Value))
            q.Parameters.AddWithValue("@proc", proc)
            Using r As MySqlDataReader = q.ExecuteReader()
                While r.Read()
                    defs.Add(New String() {r.GetString(0), r.GetString(1).ToUpperInvariant()})
                End While
            End Using
        End Using
        If defs.Count > 0 Then
            SyncLock _Procedimientos
                _Procedimientos(clave) = defs
            End SyncLock
        End If
        Return defs
    End Function

    ''' <summary>After the CALL: the OUT variables' values into the Output parameters.</summary>
    Friend Sub LeerSalidas(ByVal cn As MySqlConnection, ByVal salidas As List(Of KeyValuePair(Of OleDbParameter, String)))
        Using q As New MySqlCommand("SELECT " & String.Join(", ", salidas.Select(Function(s) s.Value)), cn)
            Using r As MySqlDataReader = q.ExecuteReader()
                r.Read()
                For i As Integer = 0 To salidas.Count - 1
                    salidas(i).Key.RecibirValor(r.GetValue(i))
                Next
            End Using
        End Using
    End Sub
End Module
