Imports System.IO
Imports System.Windows.Forms
Imports Xunit

' Form1 as the user drives it, in the test's own folder (the program's folder here)
<Collection("Sitio")>
Public Class FormularioTests
    Implements IDisposable
    ''' <summary>
    ''' Aqui is the test's own folder with a trailing slash, so file names are appended to it
    ''' directly, and the form works in this folder as if it were the program's.
    ''' </summary>
    Private ReadOnly Aqui As String = Sitio.Aqui & "/"
    ''' <summary>
    ''' The form is built by the field initializer before the constructor body runs; xUnit makes a
    ''' new instance for each test, so each test gets a fresh form, and Dispose releases it.
    ''' </summary>
    Private ReadOnly Formulario As New Form1

    Public Sub New()
        Environment.CurrentDirectory = Aqui
        ' Removes every .exe except s9updater.exe, every .tmp and the old_versions backup, so
        ' modules installed by an earlier test don't change which modules this test sees as
        ' current.
        For Each modulo In Directory.GetFiles(Aqui, "*.exe").Where(Function(f) Not f.EndsWith("s9updater.exe")).Concat(Directory.GetFiles(Aqui, "*.tmp"))
            File.Delete(modulo)
        Next
        If Directory.Exists(Aqui & "old_versions") Then Directory.Delete(Aqui & "old_versions", True)
        Formulario.Show()
    End Sub

    Private Function Ver(Of T As Control)(nombre As String) As T
        ' Searches the whole control tree by name and takes the first match; an unknown name
        ' throws on index 0, and a wrong T throws on the cast.
        Return CType(Formulario.Controls.Find(nombre, True)(0), T)
    End Function

    Private Function Clic(boton As String) As List(Of String)
        ' Dialogos closes the dialogs that the click handler opens and keeps their texts; it is
        ' disposed only after PerformClick returns, so the returned list holds each dialog's text
        ' in the order it appeared.
        Using dialogos As New Dialogos
            Ver(Of Button)(boton).PerformClick()
            Return dialogos.Textos
        End Using
    End Function

    Private Sub Programa(nombre As String, fecha As DateTime)
        ' The content is checked later in old_versions, and the write time decides the result: an
        ' old time makes the module outdated, and the current time makes it up to date.
        File.WriteAllText(Aqui & nombre & ".exe", "versión anterior")
        File.SetLastWriteTime(Aqui & nombre & ".exe", fecha)
    End Sub

    <Fact>
    Public Sub Buscar_MuestraLasActualizacionesYEscribeNewTxt()
        Assert.Equal({"Servicios", "Administración", "Préstamo", "Inventario", "Conversión", "Consulta", "Análisis", "Adquisiciones"},
                     Ver(Of GroupBox)("GroupBox1").Controls.OfType(Of Label).Select(Function(l) l.Text).ToArray())
        ' Update stays disabled until a search has run.
        Assert.False(Ver(Of Button)("BtnUpdate").Enabled)
        Programa("analisis", New DateTime(2020, 1, 1))
        Programa("consulta", DateTime.Now)

        Assert.Empty(Clic("btnFetch"))
        ' The outdated analisis shows the site's note with its box visible and checked, and the
        ' current consulta shows the up-to-date text with its box hidden.
        Assert.Equal("Análisis [Análisis: corrección en la captura MARC]", Ver(Of Label)("lblAnalisis").Text)
        Assert.True(Ver(Of CheckBox)("chkAnalisis").Visible And Ver(Of CheckBox)("chkAnalisis").Checked)
        Assert.Equal("Consulta [Su versión está actualizada]", Ver(Of Label)("lblConsulta").Text)
        Assert.False(Ver(Of CheckBox)("chkConsulta").Visible)
        ' new.txt also lists modules that are not installed, plus the updater's own package, but
        ' not consulta.
        Assert.Equal("adquisiciones_20250301.zip" & vbCrLf & "analisis_20250301.zip" & vbCrLf & "conversion_20250301.zip" & vbCrLf &
                     "administracion_20250301.zip" & vbCrLf & "s9updater_20250301.zip", File.ReadAllText(Sitio.Temporal & "/new.txt"))
        Assert.True(Ver(Of Button)("BtnUpdate").Enabled)
    End Sub

    <Fact>
    Public Sub Actualizar_InstalaLosMarcadosYBuscaOtraVez()
        Programa("analisis", New DateTime(2020, 1, 1))
        Clic("btnFetch")
        Dim etiqueta = Ver(Of Label)("lblAdquisiciones")
        ' OnClick is protected, so it is invoked by reflection to act as a click on the label,
        ' which clears that module's box.
        etiqueta.GetType().GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(etiqueta, {EventArgs.Empty})
        Assert.False(Ver(Of CheckBox)("chkAdquisiciones").Checked)
        ' other processes start and end meanwhile, as on any machine
        Using otros = Process.Start("bash", "-c 'for i in $(seq 3000); do /bin/true; done'")
            Dim mensajes = Clic("BtnUpdate")
            otros.Kill()
            ' The one summary dialog leaves out adquisiciones because its box was cleared.
            Assert.Equal("Se actualizaron los siguientes módulos:" & vbCrLf & "administracion" & vbCrLf & "análisis" & vbCrLf & "consulta" & vbCrLf & "conversion" & vbCrLf, mensajes.Single())
        End Using
        Assert.Equal("versión anterior", File.ReadAllText(Aqui & "old_versions/analisis.exe"))
        Assert.False(File.Exists(Aqui & "adquisiciones.exe"))
        ' The form searched again after installing, so the labels are up to date, and
        ' adquisiciones still shows its note.
        Assert.Equal("Análisis [Su versión está actualizada]", Ver(Of Label)("lblAnalisis").Text)
        Assert.Equal("Consulta [Su versión está actualizada]", Ver(Of Label)("lblConsulta").Text)
        Assert.Contains("[Adquisiciones: nuevos reportes de pedidos]", etiqueta.Text)
    End Sub

    <Fact>
    Public Sub Actualizar_ArchivoCorrupto_ConservaLaVersionAnteriorYNoLaCuenta()
        Programa("analisis", New DateTime(2020, 1, 1))
        Clic("btnFetch")
        Dim archivo = Sitio.Web & "/actS9/analisis_20250301.zip"
        Dim bueno = File.ReadAllBytes(archivo)
        ' The Finally restores the package, because the site is shared by every test of the
        ' collection.
        File.WriteAllText(archivo, "no es un zip")
        Try
            Dim mensajes = Clic("BtnUpdate")
            ' The first dialog is the extraction error, and the second is the summary, which must
            ' not count análisis.
            Assert.StartsWith("No se pudo extraer", mensajes(0))
            Assert.DoesNotContain("análisis", mensajes(1))
        Finally
            File.WriteAllBytes(archivo, bueno)
        End Try
        Assert.Equal("versión anterior", File.ReadAllText(Aqui & "analisis.exe"))
    End Sub

    <Fact>
    Public Sub Beta_LimpiaLasEtiquetasYBuscaEnBeta()
        Clic("btnFetch")
        ' Checking Beta alone resets the labels to bare names and hides the boxes before any
        ' search.
        Ver(Of CheckBox)("chkBeta").Checked = True
        Assert.Equal("Análisis", Ver(Of Label)("lblAnalisis").Text)
        Assert.False(Ver(Of CheckBox)("chkAnalisis").Visible)

        Clic("btnFetch")
        Assert.Equal("Inventario [Inventario BETA: lectura con código de barras]", Ver(Of Label)("lblInventario").Text)
        Assert.True(Ver(Of CheckBox)("chkInventario").Checked)
        Assert.Equal("Análisis [Su versión está actualizada]", Ver(Of Label)("lblAnalisis").Text)
    End Sub

    <Fact>
    Public Sub Actualizar_ModuloEnEjecucion_NoSeInstala()
        Clic("btnFetch")
        ' A process named consulta runs from the temp folder, not from Aqui, and still blocks that
        ' module's install.
        File.Copy("/bin/sleep", Path.GetTempPath() & "consulta", True)
        Using consulta = Process.Start(Path.GetTempPath() & "consulta", "60")
            Dim mensajes = Clic("BtnUpdate")
            consulta.Kill()
            Assert.StartsWith("El módulo de consulta se está ejecutando", mensajes(0))
            Assert.DoesNotContain("consulta", mensajes(1))
        End Using
        Assert.False(File.Exists(Aqui & "consulta.exe"))
        ' analisis is still installed while consulta is skipped.
        Assert.True(File.Exists(Aqui & "analisis.exe"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Formulario.Dispose()
    End Sub
End Class
