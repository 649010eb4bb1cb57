' Reads voucher data for a fortnight and period, and saves a voucher held in DTO. BuscarSimular
' picks one of four stored procedures by voucher type, fills dsDataSet with the result, and sets
' Existe from whether the first table has rows. Grabar sends the whole DTO in serialized form to a
' single update procedure. Set strConexion before either call.
Imports System.Data.OleDb
Imports Conection.Conexion
Imports Conection.Serializar
Imports System.xml.Serialization


Public Class CentralizacionContabilidad

    Private _DTO As New dtoVoucherLiq
    Private _BOrden As String = "A"
    Private _BForma As String = "A"
    Private _BVigencia As String = ""
    Private _BBuscarTXT As String = ""
    Private _Error As String = Nothing
    Private _Existe As Boolean = False
    Private _strConexion As String = Nothing
    Private _Conn As OleDbConnection = Nothing

    Public dsDataSet As New DataSet


    Public Property DTO() As dtoVoucherLiq
        Set(ByVal value As dtoVoucherLiq)
            _DTO = value
        End Set
        Get
            Return _DTO
        End Get
    End Property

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

    Public Property Orden() As String
        Get
            Return _BOrden
        End Get
        Set(ByVal Value As String)
            _BOrden = Value
        End Set
    End Property


    Public Property Forma() As String
        Get
            Return _BForma
        End Get
        Set(ByVal Value As String)
            _BForma = Value
        End Set
    End Property
    Public Property BuscarVigencia() As String
        Get
            Return _BVigencia
        End Get
        Set(ByVal Value As String)
            _BVigencia = Value
        End Set
    End Property

    Public Property BuscarTXT() As String
        Get
            Return _BBuscarTXT
        End Get
        Set(ByVal Value As String)
            _BBuscarTXT = Value
        End Set

    End Property

    Public Sub BuscarSimular(ByVal Quincena As Integer, ByVal Periodo As String, ByVal TipoVoucher As String)

        Try


            Dim da As OleDbDataAdapter
            Dim Conexion As New Conection.Conexion
            dsDataSet.Clear()

            ' A fresh DataSet replaces the old one, so the tables come only from this call's
            ' procedure and not from columns of an earlier voucher type.
            dsDataSet = New DataSet
            Dim strSQL As String
            strSQL = ""
            Conexion.Str_Conexion = _strConexion
            _Conn = Conexion.AbrirConexion()

            If TipoVoucher = 1 Then
                strSQL = "LiqLeche_Buscar_INFBaucher_COMPRAS @Quincena= " & Quincena & ", @PERIODO = '" & Replace(Periodo, "'", "''") & "'"
            ElseIf TipoVoucher = 2 Then
                strSQL = "LiqLeche_Buscar_INFBaucher_CAD  @Quincena= " & Quincena & ", @PERIODO = '" & Replace(Periodo, "'", "''") & "'"
            ElseIf TipoVoucher = 3 Then
                strSQL = "LiqLeche_Buscar_INFBaucher_CUOTAS @Quincena= " & Quincena & ", @PERIODO = '" & Replace(Periodo, "'", "''") & "'"
            ElseIf TipoVoucher = 4 Then
                strSQL = "LiqLeche_Buscar_INFBaucher_LIQUIDACION @Quincena= " & Quincena & ", @PERIODO = '" & Replace(Periodo, "'", "''") & "'"
            End If

            da = New OleDbDataAdapter(strSQL, _Conn)
            da.Fill(dsDataSet)

            ' Existe only tells whether the first result table has any row. The caller reads the
            ' rows themselves from dsDataSet.
            If dsDataSet.Tables(0).Rows.Count > 0 Then

                _Existe = True
            Else

                _Existe = False
            End If

            Conexion.CerrarConexion(_Conn)
            da.Dispose()
            dsDataSet.Dispose()

        Catch ex As Exception
            If _Conn IsNot Nothing Then _Conn.Close()
            Throw New Exception(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Saves DTO through LiqLeche_Actualiza_Voucher with no field checks. The serialized text has
    ''' its single quotes doubled so it stays one literal, and errors reported through getError get
    ''' the fixed prefix.
    ''' </summary>
    Public Sub Grabar()

        Try
            Dim conexion As Conection.Conexion
            Dim strXml As String
            conexion = New Conection.Conexion

            strXml = SerializeObjeto(_DTO)
            conexion.Execute("LiqLeche_Actualiza_Voucher ", "'" & Replace(strXml, "'", "''") & "'", _strConexion)
            If (conexion.getError <> "") Then
                Throw New Exception(conexion.getError)
            End If

        Catch ex As Exception
            Throw New Exception("Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema.<BR>" & ex.Message)
        End Try

    End Sub

End Class
