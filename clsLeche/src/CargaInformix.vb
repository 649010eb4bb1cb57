' Starts a load through the LiqLeche_Extrae_Informix procedure for the range CoopDesde to
' CoopHasta. Set strConexion and both bounds before calling Cargar. The procedure's own result is
' not read back.
Imports System.Data.OleDb
Imports Conection.Conexion
Imports Conection.Serializar
Imports System.xml.Serialization

Public Class CargaInformix

    Private _Error As String = Nothing
    Private _Existe As Boolean = False
    Private _strConexion As String = Nothing
    Private _Conn As OleDbConnection = Nothing

    Public dsDataSet As New DataSet

    Public Property strConexion() As String
        Set(ByVal value As String)
            _strConexion = value
        End Set
        Get
            Return _strConexion
        End Get
    End Property

    ReadOnly Property Existe() As Boolean
        Get
            Return _Existe
        End Get
    End Property

    Private _CoopDesde As String
    Public Property CoopDesde() As String
        Get
            Return _CoopDesde
        End Get
        Set(ByVal Value As String)
            _CoopDesde = Value
        End Set
    End Property

    Private _CoopHasta As String
    Public Property CoopHasta() As String
        Get
            Return _CoopHasta
        End Get
        Set(ByVal Value As String)
            _CoopHasta = Value
        End Set
    End Property

    ''' <summary>
    ''' Passes both bounds as quoted strings with single quotes doubled, so a bound of a'b is sent
    ''' as 'a''b'. Errors reported through getError are turned into exceptions.
    ''' </summary>
    Public Sub Cargar()

        Try

            Dim Conexion As New Conection.Conexion
            Dim Conn As OleDbConnection

            Conexion.Str_Conexion = _strConexion
            Conn = Conexion.AbrirConexion()
            Try
                Conexion.ExecuteO("LiqLeche_Extrae_Informix ", "@des_Cooper ='" & Replace(CoopDesde, "'", "''") & "' , @has_Cooper = '" & Replace(CoopHasta, "'", "''") & "'", Conn)
                If (Conexion.getError <> "") Then
                    Throw New Exception(Conexion.getError)
                End If
            Finally
                If Conn IsNot Nothing Then
                    Conn.Close()
                End If
            End Try


        Catch ex As Exception
            Throw New Exception("Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema.<BR>" & ex.Message)
        End Try
    End Sub



End Class
