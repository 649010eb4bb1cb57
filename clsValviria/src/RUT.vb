' Parses, validates and formats a RUT with a modulo-11 check digit. RutValidar and ValidarRut
' remove dots, hyphens and commas, treat the last character as the check digit, and compare it
' with getDigito, which works from the shared numero field. RutValidar, Toma_RUT and the three
' formatted-string setters throw on any failure. On success they fill numero, digito and all three
' output strings. ValidarRut instead reports its message through a ByRef argument and updates only
' numero. Clear resets the parsed state but keeps RUT_Largo.
Option Explicit On

Public Class RUT

    Private numero As Long = 0
    Private digito As String = ""
    Public RutConFormato As String = ""
    Public RutConGuion As String = ""
    Public RutSinFormato As String = ""
    Public RutException As String = ""
    ''' <summary>
    ''' The maximum length after separators are removed, check digit included; both validators check
    ''' it.
    ''' </summary>
    Public RUT_Largo As Integer

    Sub New()
        RUT_Largo = 9 'Largo von el Rut, por defcto 9 dígitos 12345678-K
        numero = 0
        digito = ""
        RutConFormato = ""
        RutSinFormato = ""
        RutException = ""
    End Sub

    ''' <summary>
    ''' The setter changes only numero. digito and the formatted strings are not refreshed, but
    ''' getDigito will use the new value.
    ''' </summary>
    Public Property RUT() As Long
        Get
            Return numero
        End Get
        Set(ByVal value As Long)
            numero = value
        End Set
    End Property

    Public Property DV_Rut() As String
        Get
            Return digito
        End Get
        Set(ByVal value As String)
            digito = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the message from the last validation, or an empty string when that validation
    ''' succeeded.
    ''' </summary>
    Public ReadOnly Property [Exception]() As Object
        Get
            Return RutException
        End Get
    End Property

    Public Property Rut_Con_Formato() As String
        Get
            Return RutConFormato
        End Get
        Set(ByVal value As String)
            ' Each of the three formatted setters accepts any of the three formats, because
            ' separators are removed before parsing.
            Toma_RUT(value)
        End Set
    End Property

    Public Property Rut_Con_Guion() As String
        Get
            Return RutConGuion
        End Get
        Set(ByVal value As String)
            Toma_RUT(value)
        End Set
    End Property

    Public Property Rut_Sin_Formato() As String
        Get
            Return RutSinFormato
        End Get
        Set(ByVal value As String)
            Toma_RUT(value)
        End Set
    End Property

    ''' <summary>
    ''' Throws on any invalid input. If only the check digit is wrong, numero already holds the
    ''' parsed number when the exception is raised.
    ''' </summary>
    Public Sub Toma_RUT(ByVal v_RUT As String)

        RutException = ""
        RutValidar(v_RUT)

        If RutException <> "" Then
            Throw New System.Exception(RutException & "(" & v_RUT & ")")
        End If

    End Sub

    ''' <summary>
    ''' Returns True on success. Every failure throws instead of returning False, and RutException
    ''' keeps the message.
    ''' </summary>
    Public Function RutValidar(ByVal Rut As String) As Boolean

        Dim RutOriginal As String = Rut
        Dim ReturnValue As Boolean = False

        RutException = ""
        Rut = Replace(Rut, ".", "")
        Rut = Replace(Rut, "-", "")
        Rut = Replace(Rut, ",", "")

        Try
            ' The check digit is upper-cased so that a lowercase k matches K. An empty input makes
            ' Mid fail, and the Catch handles it.
            Dim dv As String = UCase(Mid(Rut, Len(Rut), 1))

            If Not IsNumeric(Mid(Rut, 1, Len(Rut) - 1)) Then
                RutException = "El RUT no está bien formado."
            ElseIf Not IsNumeric(dv) And dv <> "K" Then
                RutException = "El RUT no está bien formado (Digito)."
            ElseIf Len(Rut) > RUT_Largo Then
                RutException = "La cantidad de dígitos del RUT no es valido."
            Else
                ' numero must be assigned before the digit comparison because getDigito reads it.
                numero = CLng(Mid(Rut, 1, Len(Rut) - 1))

                If dv <> getDigito() Then
                    RutException = "El dígito verificador no corresponde."
                Else

                    ReturnValue = True
                    ' The group separator follows the current culture. For example, 12345678 with
                    ' digit 5 gives "12,345,678-5" under en-US, "123456785" unformatted and
                    ' "12345678-5" with a hyphen.
                    RutConFormato = Format(CInt(Mid(Rut, 1, Len(Rut) - 1)), "##,###,##0") & "-" & dv
                    RutSinFormato = Format(CInt(Mid(Rut, 1, Len(Rut) - 1)), "#######0") & dv
                    RutConGuion = Format(CInt(Mid(Rut, 1, Len(Rut) - 1)), "#######0") & "-" & dv

                    digito = dv
                End If
            End If

            If RutException <> "" Then
                Throw New System.Exception(RutException)
            End If

            Return ReturnValue

        Catch excep As System.Exception
            RutException = excep.Message
            Throw New System.Exception(excep.Message & "(" & RutOriginal & ")")
        End Try

    End Function

    ''' <summary>
    ''' Runs the same checks as RutValidar but returns False and puts the message in RUTError
    ''' instead of throwing. On success RUTError is left untouched, and only numero is updated.
    ''' </summary>
    Public Function ValidarRut(ByVal Rut As String, ByRef RUTError As String) As Boolean

        Dim RutOriginal As String = Rut
        ValidarRut = False

        RutException = ""

        Rut = Replace(Rut, ".", "")
        Rut = Replace(Rut, "-", "")
        Rut = Replace(Rut, ",", "")

        Try
            Dim dv As String = UCase(Mid(Rut, Len(Rut), 1))

            If Not IsNumeric(Mid(Rut, 1, Len(Rut) - 1)) Then
                RUTError = "El RUT no está bien formado."
            ElseIf Not IsNumeric(dv) And dv <> "K" Then
                RUTError = "El RUT no está bien formado (Digito)."
            ElseIf Len(Rut) > RUT_Largo Then
                RUTError = "La cantidad de dígitos del RUT no es valido."
            Else
                numero = CLng(Mid(Rut, 1, Len(Rut) - 1))

                If dv <> getDigito() Then
                    RUTError = "El dígito verificador no corresponde."
                Else

                    ValidarRut = True
                End If
            End If
        Catch excep As System.Exception
            RUTError = excep.Message
        End Try

    End Function

    ''' <summary>
    ''' Weights the digits 2, 3, …, 7, 2, … starting from the rightmost digit. For 12345678 the sum
    ''' is 138; 138 Mod 11 is 6, and 11 - 6 gives 5.
    ''' </summary>
    Public Function getDigito() As String

        Dim multiplicador As Integer = 2
        Dim suma As Integer = 0
        ' Str adds a leading space for non-negative values, so Trim removes it before the digits
        ' are read.
        Dim numeroTmp As String = Trim(Str(numero))
        Dim i As Integer


        i = Len(numeroTmp)
        Do While i >= 1

            suma += (multiplicador * CInt(Mid(numeroTmp, i, 1)))

            If multiplicador = 7 Then
                multiplicador = 2
            Else
                multiplicador += 1
            End If

            i -= 1

        Loop

        ' A remainder of 1 gives 10, returned as K; a remainder of 0 gives 11, returned as 0.
        suma = 11 - (suma Mod 11)

        Select Case suma
            Case 10
                Return "K"
            Case 11
                Return "0"
            Case Else
                Return Trim(Str(suma))
        End Select


    End Function

    ''' <summary>
    ''' RUT_Largo is not reset here, so a custom length survives Clear.
    ''' </summary>
    Public Sub Clear()

        numero = 0
        digito = ""
        RutConFormato = ""
        RutConGuion = ""
        RutSinFormato = ""
        RutException = ""

    End Sub

End Class
