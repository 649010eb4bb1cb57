' Stand-in for System.Data.OleDb.OleDbParameter: a name, a value, an OleDbType, a size and a direction. The
' command hands the value on to the real provider and, for Output/InputOutput, puts the value it gets back here.
Public Class OleDbParameter
    Inherits DbParameter

    Private _Nombre As String = ""
    Private _Valor As Object
    Private _Tipo As OleDbType = OleDbType.VarWChar
    Private _Direccion As ParameterDirection = ParameterDirection.Input
    Private _Largo As Integer

    Public Sub New()
    End Sub

    Public Sub New(ByVal nombre As String, ByVal tipo As OleDbType, Optional ByVal largo As Integer = 0)
        _Nombre = nombre
        _Tipo = tipo
        _Largo = largo
    End Sub

    Public Property OleDbType() As OleDbType
        Get
            Return _Tipo
        End Get
        Set(ByVal value As OleDbType)
            _Tipo = value
        End Set
    End Property

    Public Overrides Property DbType() As DbType
        Get
            Select Case _Tipo
                Case OleDbType.Integer : Return DbType.Int32
                Case OleDbType.Decimal : Return DbType.Decimal
                Case OleDbType.VarWChar : Return DbType.String
                ' Char and VarChar both come back as AnsiString here, while System.Data.OleDb
                ' gives AnsiStringFixedLength for Char.
                Case Else : Return DbType.AnsiString
            End Select
        End Get
        Set(ByVal value As DbType)
            Select Case value
                Case DbType.Int32 : _Tipo = OleDbType.Integer
                Case DbType.Decimal : _Tipo = OleDbType.Decimal
                Case DbType.AnsiString : _Tipo = OleDbType.VarChar
                ' Any DbType not listed becomes VarWChar here, so Int64, Boolean or DateTime lose
                ' their type; System.Data.OleDb maps them to BigInt, Boolean and DBTimeStamp.
                Case Else : _Tipo = OleDbType.VarWChar
            End Select
        End Set
    End Property

    Public Overrides Sub ResetDbType()
        _Tipo = OleDbType.VarWChar
    End Sub

    Public Overrides Property Direction() As ParameterDirection
        Get
            Return _Direccion
        End Get
        Set(ByVal value As ParameterDirection)
            _Direccion = value
        End Set
    End Property

    Public Overrides Property IsNullable() As Boolean

    Public Overrides Property ParameterName() As String
        Get
            Return _Nombre
        End Get
        Set(ByVal value As String)
            _Nombre = value
        End Set
    End Property

    Public Overrides Property Size() As Integer
        Get
            Return _Largo
        End Get
        Set(ByVal value As Integer)
            _Largo = value
        End Set
    End Property

    Public Overrides Property SourceColumn() As String = ""
    Public Overrides Property SourceColumnNullMapping() As Boolean
    Public Overrides Property SourceVersion() As DataRowVersion = DataRowVersion.Current

    Public Overrides Property Value() As Object
        Get
            Return _Valor
        End Get
        Set(ByVal value As Object)
            _Valor = value
        End Set
    End Property

    ''' <summary>Takes a value the server sent back, as the type OLE DB would give for this OleDbType.</summary>
    Friend Sub RecibirValor(ByVal valor As Object)
        If valor Is Nothing OrElse IsDBNull(valor) Then
            _Valor = DBNull.Value
            Exit Sub
        End If
        If TypeOf valor Is Byte() Then valor = System.Text.Encoding.UTF8.GetString(DirectCast(valor, Byte()))
        Select Case _Tipo
            Case OleDbType.Integer : _Valor = Convert.ToInt32(valor)
            Case OleDbType.Decimal : _Valor = Convert.ToDecimal(valor)
            Case Else : _Valor = Convert.ToString(valor, Globalization.CultureInfo.InvariantCulture)
        End Select
    End Sub
End Class
