' Checks the application settings against encrypted copies of their own values and an encrypted
' date window, and returns a status code. ValidarIntegridad reads the plain settings and decrypts
' their companions through Desencripta. Desencripta reuses the single Criptografia field, so the
' decryptions run one at a time. The result is "I" when RUTEmpresa is absent, "" when every check
' passes, and "E" when any check fails or any exception occurs.
Imports System.Data.SqlClient
Imports System.Configuration

Public Class IntegridadSistema
    ''' <summary>
    ''' Shared by every Desencripta call. Each call overwrites its input and output before reading
    ''' them back.
    ''' </summary>
    Dim _Cripto As New Conection.Criptografia

    Public Function ValidarIntegridad(ByRef sConfig As Configuration, ByVal idProducto As String) As String
        Dim _eRazonSocial As String
        Dim _eRut As String
        Dim _DetallePath As Date
        Dim _ProductoId As String
        Dim _sNPE As String
        Dim _dRE As String
        Dim _dNEE As String
        Dim _FechaFactura As Date
        Dim _FechaUltimaActualizacion As Date
        Dim _DiasMantencion As String
        ' Stays "E" unless one of the two explicit branches below replaces it.
        Dim _Validar As String = "E"
        Dim _FVDP As String
        Dim _FUAC As String
        Dim _FIDP As String
        ' True means all checks so far have passed; any single mismatch sets it to False.
        Dim _ErrorFecha As Boolean = True
            Try
            If IsNothing(sConfig.AppSettings.Settings("RUTEmpresa")) Then
                _Validar = "I"
            Else
                _ProductoId = sConfig.AppSettings.Settings("KeyProducto").Value
                _sNPE = Desencripta(sConfig, "SNPE")
                _eRut = sConfig.AppSettings.Settings("RUTEmpresa").Value
                _dRE = Desencripta(sConfig, "DRE")
                _eRazonSocial = sConfig.AppSettings.Settings("RazonSocial").Value
                _dNEE = Desencripta(sConfig, "DNEE")
                _FIDP = Desencripta(sConfig, "FIDP")
                ' The decrypted value holds year, month and day in characters 1–4, 5–6 and 7–8. It
                ' is rebuilt as day/month/year, and CDate then reads it with the current culture's
                ' date order.
                _FIDP = Mid(_FIDP, 7, 2) & "/" & Mid(_FIDP, 5, 2) & "/" & Mid(_FIDP, 1, 4)
                _FechaFactura = CDate(_FIDP)
                _FVDP = Desencripta(sConfig, "FVDP")
                _FVDP = Mid(_FVDP, 7, 2) & "/" & Mid(_FVDP, 5, 2) & "/" & Mid(_FVDP, 1, 4)
                _FechaUltimaActualizacion = CDate(_FVDP)
                _FUAC = Desencripta(sConfig, "FUAC")
                _FUAC = Mid(_FUAC, 7, 2) & "/" & Mid(_FUAC, 5, 2) & "/" & Mid(_FUAC, 1, 4)
                _DetallePath = CDate(_FUAC)



                _DiasMantencion = Desencripta(sConfig, "DM")
                If Not _ProductoId = _sNPE Then
                    _ErrorFecha = False
                End If
                If Not _eRut = _dRE Then
                    _ErrorFecha = False
                End If
                If Not _eRazonSocial = _dNEE Then
                    _ErrorFecha = False
                End If

                ' Taken together, these date checks accept the current moment only when it is on
                ' or after both FUAC and FIDP and on or before FVDP.
                If Now < _DetallePath Then
                    _ErrorFecha = False
                End If

                If Now > _FechaUltimaActualizacion Then
                    _ErrorFecha = False
                End If
                If Now < _FechaFactura Then
                    _ErrorFecha = False
                End If


                If Not _ErrorFecha Then
                    _DiasMantencion = "LOCK"
                End If


                ' A decrypted DM value that is literally "LOCK" also blocks the product, even when
                ' every check passed.
                If _DiasMantencion = "LOCK" Then
                    Throw New System.Exception("Este Producto se encuentra expirado." & vbCrLf & _
                    "Contactese con personal de Northwind Software Ltda." & vbCrLf & _
                    vbCrLf & _
                    "www.northwind.example " & vbCrLf & _
                    "info@northwind.example - contacto@northwind.example")
                Else
                    _Validar = ""
                End If
            End If
        Catch ex As Exception
            ' The expiry exception and any parse or missing-setting error end here, so the
            ' function returns "E".
            MsgBox(ex.Message, MsgBoxStyle.SystemModal + MsgBoxStyle.Information, "ERROR")
        End Try
        Return _Validar
    End Function
    ''' <summary>
    ''' A key missing from AppSettings makes the Value access fail, which sends ValidarIntegridad to
    ''' its Catch.
    ''' </summary>
    Public Function Desencripta(ByVal dConfig As Configuration, ByVal Clave As String)
        _Cripto.Dato_Encriptado = dConfig.AppSettings.Settings(Clave).Value
        _Cripto.DesEncripta()
        Return _Cripto.Dato_DesEncriptado
    End Function
End Class
