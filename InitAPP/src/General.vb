Imports System.Windows.Forms
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Conection

Module General
    Public str_AppConfig As String
    Public str_Demo As String
    Public str_Conexion As String = "Provider=SQLOLEDB.1;User ID=@USR;password=@PWD;Persist Security Info=true;Data Source=@SVR;Initial Catalog=@DATA"
    Public str_Producto As String = ""
    Public c_Key As Integer = 0

    ''' <summary>
    ''' Marks an Enter keypress as handled and sends Tab instead, so Enter moves focus to the next
    ''' control.
    ''' </summary>
    Public Sub AVANZAR_CAMPO(ByVal e As KeyPressEventArgs)
        If e.KeyChar = ChrW(13) Then
            e.Handled = True
            SendKeys.Send(vbTab)
        End If
    End Sub

    Public Function GenerarClave(ByVal Texto As String) As String
        Dim i As Byte = Texto.Length()
        Dim y As Long
        Dim valor As Integer
        Dim x As Long = 0
        y = 0
        Dim p As Integer = 33
        ' Digits add digit times a weight that starts at 33 and drops by one per position; other
        ' characters add their character code. For example, "12" gives 1*33 + 2*32 = 97, and "A"
        ' gives 65.
        For n As Byte = 0 To i - 1
            If IsNumeric(Texto.Substring(n, 1)) Then
                x += Texto.Substring(n, 1) * p
                ' y sums only the first nine characters, so it seeds just the first group.
                If n < 9 Then y += Texto.Substring(n, 1) * p
            Else
                x += Asc(Texto.Substring(n, 1))
                If n < 9 Then y += Asc(Texto.Substring(n, 1))
            End If
            p -= 1
        Next
        valor = x
        Dim pass As String = ""
        Dim codigo As String
        codigo = Hex(y + 2033880)
        ' The result is five six-character hex groups joined by hyphens; some groups keep the last
        ' six hex digits and others the first six.
        pass += codigo.Substring(codigo.Length - 6, 6)
        codigo = Hex(valor + 13795200)
        pass += "-" + codigo.Substring(0, 6)
        codigo = Hex(valor + 20158020)
        pass += "-" + codigo.Substring(codigo.Length - 6, 6)
        codigo = Hex(valor + 3738810)
        pass += "-" + codigo.Substring(0, 6)
        codigo = Hex(valor + 10199800)
        pass += "-" + codigo.Substring(codigo.Length - 6, 6)
        Return pass
    End Function

End Module
