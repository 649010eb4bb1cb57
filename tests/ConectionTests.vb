Imports Conection
Imports clsLeche

''' <summary>The data access every part goes through: encryption both ways, errors through
''' getError, and the XML the procedures read.</summary>
Public Class ConectionTests
    <Fact>
    Public Sub CriptografiaIdaYVuelta()
        ' Setting only Dato_DesEncriptado must fill Dato_Encriptado with a non-empty value that
        ' differs from the plain text.
        Dim Escribe As New Criptografia
        Escribe.Dato_DesEncriptado = "Provider=SQLOLEDB.1;User ID=u"
        Assert.NotEqual("", Escribe.Dato_Encriptado)
        Assert.NotEqual(Escribe.Dato_DesEncriptado, Escribe.Dato_Encriptado)
        ' What one part writes, another reads by setting the other property, as AlmeRio does.
        Dim Lee As New Criptografia
        Lee.Dato_Encriptado = Escribe.Dato_Encriptado
        Assert.Equal("Provider=SQLOLEDB.1;User ID=u", Lee.Dato_DesEncriptado)
        ' And with the explicit calls, as the setup wizard does.
        Lee.Dato_DesEncriptado = "DEMO"
        Lee.Encripta()
        Escribe.Dato_Encriptado = Lee.Dato_Encriptado
        Escribe.DesEncripta()
        Assert.Equal("DEMO", Escribe.Dato_DesEncriptado)
        ' Text that is not valid ciphertext gives an empty plain text instead of an exception.
        Escribe.Dato_Encriptado = "no es un dato encriptado"
        Assert.Equal("", Escribe.Dato_DesEncriptado)
    End Sub

    <Fact>
    Public Sub ExecuteDejaElErrorEnGetError()
        ' Preparar builds the test database first; the active period asserted below is the one it
        ' holds.
        Instalacion.Preparar()
        Dim cnx As New Conexion
        ' An empty dtoCad makes the procedure fail, and Execute leaves the message in getError
        ' instead of throwing.
        cnx.Execute("LiqLeche_Elimina_Cad", "'<dtoCad />'", Conexion())
        Assert.NotEqual("", cnx.getError)
        Dim ds As New DataSet
        ' The same instance is reused, so a successful call must clear the earlier error back to
        ' empty.
        cnx.Execute("LiqLeche_Buscar_ControlPeriodo_Activo", "", Conexion(), ds)
        Assert.Equal("", cnx.getError)
        Assert.Equal("2026-12", ds.Tables(0).Rows(0)("COPE_PERIODO"))
        ' An unknown catalog fails at connection time, shown by Conexion_Exitosa as well as by
        ' getError.
        cnx.Execute("select 1", , Conexion("BaseQueNoExiste"))
        Assert.False(cnx.Conexion_Exitosa)
        Assert.NotEqual("", cnx.getError)
    End Sub

    <Fact>
    Public Sub SerializaElDTOComoLoLeeElProcedimiento()
        ' PRO_ID is never set but is still serialized as 0 after COPE_ID. The XML carries no
        ' declaration or namespace attributes, as the asserted start shows.
        Dim Dto As New dtoProduccionLeche With {.COPE_ID = 7, .reg = {New dtoProduccionLecheReg With {.PLAT_COD = 1, .PRO_LITROS = 1500.5D}}}
        Dim Xml As String = Serializar.SerializeObjeto(Of dtoProduccionLeche)(Dto)
        Assert.StartsWith("<dtoProduccionLeche><COPE_ID>7</COPE_ID><reg><PRO_ID>0</PRO_ID>", Xml)
        Assert.Contains("<PRO_LITROS>1500.5</PRO_LITROS>", Xml)
        Assert.EndsWith("</reg></dtoProduccionLeche>", Xml)
        Assert.Equal("<dtoBancos><BANC_CODIGO>007</BANC_CODIGO><BANC_VIGENCIA>1</BANC_VIGENCIA></dtoBancos>", Serializar.SerializeObjeto(New dtoBancos With {.BANC_CODIGO = "007", .BANC_VIGENCIA = 1}))
    End Sub
End Class
