''' <summary>
''' Shows the access dialog modally and runs the main menu only when it returns OK.
''' </summary>
Module Inicio

    Sub Main()

        Dim F As New ControlAcceso

        If F.ShowDialog = Windows.Forms.DialogResult.OK Then
            F.Close()
            Application.Run(MenuPrincipal)
        End If
    End Sub

End Module
