Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Xunit

' Drives the site served by start.sh (tests/run.sh starts it with tests/filas.sql) over HTTP.
Public Class SitioTests
    Private Const Base As String = "/var/tmp/adjuntos_hoteles/"
    Private ReadOnly cliente As New HttpClient With {.BaseAddress = New Uri("http://127.0.0.1:8080/")}
    Private pagina As String
    ' The seven lookup fields, which the page fills and keeps read-only.
    Private Shared ReadOnly Campos As String() = {"inp_clienteID", "inp_proveeID", "inp_fecinID", "inp_fecoutID", "inp_paxID", "inp_factqvID", "inp_odnpagoID"}

    ' Signs in through login.aspx, which goes on to the processes page.
    Public Sub New()
        pagina = cliente.GetStringAsync("login.aspx").Result
    End Sub

    ' Posts the page back as a browser does: its hidden fields, the booking number, the control that
    ' raised the postback and the files chosen.
    Private Sub Enviar(expediente As String, objetivo As String, ParamArray archivos() As String)
        Dim formulario As New MultipartFormDataContent()
        For Each m As Match In Regex.Matches(pagina, "name=""(__(?!EVENTTARGET)\w+)"" id=""\w+"" value=""([^""]*)""")
            formulario.Add(New StringContent(m.Groups(2).Value), m.Groups(1).Value)
        Next
        formulario.Add(New StringContent(objetivo), "__EVENTTARGET")
        formulario.Add(New StringContent(expediente), "txt_expID")
        For Each nombre In archivos
            formulario.Add(New StringContent("contenido de " & nombre), """File_archID""", """" & nombre & """")
        Next
        pagina = cliente.PostAsync("Procesos_hoteles.aspx", formulario).Result.Content.ReadAsStringAsync().Result
    End Sub

    Private Function Campo(id As String) As String
        Return WebUtility.HtmlDecode(Regex.Match(pagina, "id=""" & id & """[^>]*?(?: value=""([^""]*)"")? />").Groups(1).Value)
    End Function

    <Fact>
    Public Sub SinSesionVaALoginYConSesionLosCamposSonDeSoloLectura()
        Dim anonimo As New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False})
        Dim respuesta = anonimo.GetAsync("http://127.0.0.1:8080/Procesos_hoteles.aspx").Result
        Assert.Equal(HttpStatusCode.Redirect, respuesta.StatusCode)
        Assert.EndsWith("login.aspx", respuesta.Headers.Location.ToString())
        For Each id In Campos
            Assert.Matches("id=""" & id & """[^>]*disabled=""disabled""", pagina)
        Next
        Assert.DoesNotMatch("id=""txt_expID""[^>]*disabled", pagina)
    End Sub

    <Fact>
    Public Sub ElExpedienteLlenaLosSieteCamposYUnoSinFilasLosVacia()
        Enviar("T-100", "txt_expID")
        Assert.Equal({"Cliente Prueba", "Hotel Prueba", "2027-03-01", "2027-03-04", "Eva Ruiz", "F-1", "OP-1"}, Campos.Select(AddressOf Campo))
        Enviar("T-999", "txt_expID")
        Assert.All(Campos.Select(AddressOf Campo), Sub(valor) Assert.Equal("", valor))
    End Sub

    <Fact>
    Public Sub UnaTablaSinFilaDejaSusCamposVaciosYSinCarpetaNoHayLista()
        Enviar("T-200", "txt_expID")
        Assert.Equal("Solo Ficha", Campo("inp_clienteID"))
        Assert.Equal("F-2", Campo("inp_factqvID"))
        Assert.Equal("", Campo("inp_paxID"))
        Assert.Contains("No existe el directorio.", pagina)
    End Sub

    <Fact>
    Public Sub AdjuntaDosArchivosYLosListaSoloEnSuExpediente()
        If Directory.Exists(Base & "T-300") Then Directory.Delete(Base & "T-300", True)
        Enviar("T-300", "btnadjID", "a.txt")
        Enviar("T-300", "btnadjID", "b.txt")
        Assert.Contains("Archivo adjuntado correctamente.", pagina)
        Assert.Contains("<td>a.txt</td>", pagina)
        Assert.Contains("<td>b.txt</td>", pagina)
        Assert.Equal("contenido de b.txt", File.ReadAllText(Base & "T-300/b.txt"))
        Assert.True(File.Exists(Base & "T-300/a.txt"))
        Enviar("T-200", "txt_expID")
        Assert.DoesNotContain("<td>a.txt</td>", pagina)
    End Sub

    <Fact>
    Public Sub AdjuntarSinArchivoFueraDeLaBaseOSinBaseSeRechaza()
        Enviar("T-300", "btnadjID")
        Assert.Contains("No se ha seleccionado un archivo.", pagina)
        Enviar("../../qvhoteles_fuera", "btnadjID", "x.txt")
        Assert.Contains("No existe el directorio.", pagina)
        Assert.False(Directory.Exists(Base & "../../qvhoteles_fuera"))
        Directory.Move(Base, Base.TrimEnd("/"c) & ".aparte")
        Try
            Enviar("T-300", "btnadjID", "c.txt")
        Finally
            Directory.Move(Base.TrimEnd("/"c) & ".aparte", Base)
        End Try
        Assert.Contains("No existe el directorio.", pagina)
        Assert.False(File.Exists(Base & "T-300/c.txt"))
    End Sub
End Class
