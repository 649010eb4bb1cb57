' Runs two report queries, statistics and cheques, against the database named by strConexion and
' leaves each result in dsDataSet for the caller. Each call first empties the previous DataSet and
' then replaces it with a new instance, so a reference taken before the call sees an empty set
' afterwards. Existe tells whether the first result set of the latest call had rows.
Imports Conection.Serializar
Imports Conection
Imports System.Data.OleDb

Public Class Informes

    Private _Error As String = Nothing
    Private _Existe As Boolean = False
    Private _strConexion As String = Nothing
    Private _Conn As OleDbConnection = Nothing

    Public dsDataSet As New DataSet

#Region "Propiedades"

    Public Property strConexion() As String
        Get
            Return _strConexion
        End Get
        Set(ByVal Value As String)
            _strConexion = Value
        End Set
    End Property

    Public ReadOnly Property Existe() As Boolean
        Get
            Return _Existe
        End Get
    End Property

#End Region

#Region "Buscar"

    Public Sub BuscarEstadistica(ByVal Planta As Integer, ByVal periodoD As String, ByVal periodoH As String, ByVal cooperado As Integer, ByVal Resumen As Integer)
        Try

            dsDataSet.Clear()
            dsDataSet = New DataSet
            Dim Conn As New Conexion
            Conn.Str_Conexion = _strConexion
            _Conn = Conn.AbrirConexion

            ' The two ? placeholders are bound by position, so PeriodoD must be added before
            ' PeriodoH. Plant, cooperative member and summary flag are concatenated as integers,
            ' and Nothing periods become empty strings.
            Dim dta As New OleDbDataAdapter("LiqLeche_Inf_Estadistica  @PeriodoD =?, @PeriodoH = ?, @Planta = " & Planta & " , @Coopeado = " & cooperado & ", @Resumen = " & Resumen, _Conn)
            dta.SelectCommand.Parameters.AddWithValue("@PeriodoD", If(periodoD, ""))
            dta.SelectCommand.Parameters.AddWithValue("@PeriodoH", If(periodoH, ""))
            dta.Fill(dsDataSet)

            If dsDataSet.Tables(0).Rows.Count > 0 Then
                _Existe = True
            Else
                _Existe = False
            End If
            Conn.CerrarConexion(_Conn)
            dta.Dispose()
            dsDataSet.Dispose()
        Catch ex As Exception
            ' On failure, closes the connection directly before rethrowing with only the message.
            If _Conn IsNot Nothing Then _Conn.Close()
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Public Sub BuscarCheques(ByVal periodo As String, ByVal Quincena As Integer, ByVal Banco As Integer)
        Try

            dsDataSet.Clear()
            dsDataSet = New DataSet
            Dim Conn As New Conexion
            Conn.Str_Conexion = _strConexion
            _Conn = Conn.AbrirConexion
            ' Fortnight and bank go into the command text as integers; the period alone goes in
            ' through the placeholder.
            Dim dta As New OleDbDataAdapter("LiqLeche_INF_CHEQUES  @PERIODO =?, @QUINCENA = " & Quincena & ", @BANCO = " & Banco, _Conn)
            dta.SelectCommand.Parameters.AddWithValue("@PERIODO", If(periodo, ""))
            dta.Fill(dsDataSet)

            If dsDataSet.Tables(0).Rows.Count > 0 Then
                _Existe = True
            Else
                _Existe = False
            End If
            Conn.CerrarConexion(_Conn)
            dta.Dispose()
            dsDataSet.Dispose()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

#End Region

End Class
