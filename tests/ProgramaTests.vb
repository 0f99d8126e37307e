Imports System.IO
Imports Xunit

' The built program started with its switches, from a folder of its own
<Collection("Sitio")>
Public Class ProgramaTests
    ''' <summary>
    ''' Each test instance gets a new folder holding the built program, its DLLs and this project's
    ''' config.
    ''' </summary>
    Private ReadOnly Dir As String = Sitio.Carpeta()

    Private Function Instalados(Optional carpeta As String = Nothing) As String()
        ' Keeps the installed .exe and .tmp files except the program itself, sorted, so they
        ' compare with array literals.
        Return Directory.GetFiles(If(carpeta, Dir)).Select(Function(f) Path.GetFileName(f)).Where(Function(f) f <> "s9updater.exe" AndAlso (f.EndsWith(".exe") OrElse f.EndsWith(".tmp"))).OrderBy(Function(f) f).ToArray()
    End Function

    <Fact>
    Public Sub InstallSinModulo_PasaPorElFormularioYEscribeElLog()
        ' The log is named for today in the shared temp folder, and it is deleted first so the
        ' assertion sees only this run.
        Dim log = Sitio.Temporal & "/log_" & DateTime.Now.ToString("yyyyMMdd") & ".txt"
        File.Delete(log)
        Assert.Equal(0, Sitio.Ejecutar(Dir, "/install"))
        Assert.Contains("Creando directorio temporal - OK", File.ReadAllText(log))
    End Sub

    <Fact>
    Public Sub Find_EscribeNewTxtConLasFechasOLaVersionDada()
        File.WriteAllText(Dir & "/analisis.exe", "")
        File.SetLastWriteTime(Dir & "/analisis.exe", New DateTime(2020, 1, 1))
        File.WriteAllText(Dir & "/consulta.exe", "")
        Assert.Equal(0, Sitio.Ejecutar(Dir, "/find"))
        Dim nuevos = File.ReadAllText(Sitio.Temporal & "/new.txt")
        Assert.Contains("analisis_20250301.zip", nuevos)
        Assert.DoesNotContain("consulta_", nuevos)
        Assert.Contains("s9updater_20250301.zip", nuevos)

        ' With /v the given version is compared instead of the file dates, so the current consulta
        ' is now listed.
        Assert.Equal(0, Sitio.Ejecutar(Dir, "/find /v:20250101"))
        Assert.Contains("consulta_20250301.zip", File.ReadAllText(Sitio.Temporal & "/new.txt"))

        Assert.Equal(0, Sitio.Ejecutar(Dir, "/find /beta"))
        Assert.Equal("inventario_20260101.zip" & vbCrLf & "s9updater_20260101.zip", File.ReadAllText(Sitio.Temporal & "/new.txt"))
    End Sub

    <Fact>
    Public Sub InstallClientYServer_InstalanCadaUnoSusModulos()
        ' /install reads the new.txt that /find wrote in the shared temp folder.
        Assert.Equal(0, Sitio.Ejecutar(Dir, "/find"))
        Assert.Equal(0, Sitio.Ejecutar(Dir, "/install /m:client"))
        ' s9updater.tmp is the updater's new copy, left beside the modules.
        Assert.Equal({"adquisiciones.exe", "analisis.exe", "consulta.exe", "s9updater.tmp"}, Instalados())
        Assert.Contains("Proceso de actualización terminado - OK", File.ReadAllText(Sitio.Temporal & "/log_" & DateTime.Now.ToString("yyyyMMdd") & ".txt"))

        Dim servidor = Sitio.Carpeta()
        ' The server folder is new but has no /find of its own, since new.txt is shared.
        Assert.Equal(0, Sitio.Ejecutar(servidor, "/install /m:server"))
        Assert.Equal({"administracion.exe", "conversion.exe", "s9updater.tmp"}, Instalados(servidor))
    End Sub

    <Fact>
    Public Sub InstallModulo_InstalaSoloEseYLoIniciaConSuMensaje()
        Assert.Equal(0, Sitio.Ejecutar(Dir, "/find"))
        ' The exit code is not checked, since Mono may end with 255 after the dialog.
        Sitio.Ejecutar(Dir, "/install /m:consulta", "Actualizaciones autom")
        Assert.Equal({"consulta.exe", "s9updater.tmp"}, Instalados())
        ' Waits up to ten seconds for the started module to note itself.
        Threading.SpinWait.SpinUntil(Function() File.Exists(Dir & "/iniciados.txt"), 10000)
        Assert.Equal("consulta.exe" & vbCrLf, File.ReadAllText(Dir & "/iniciados.txt"))
    End Sub

    <Fact>
    Public Sub SitioInalcanzable_AvisaYNoInstalaNada()
        ' Port 1 makes the site unreachable, so the error dialog comes first and then the message.
        File.WriteAllText(Dir & "/s9updater.exe.config", File.ReadAllText(Dir & "/s9updater.exe.config").Replace(":8917/", ":1/"))
        Sitio.Ejecutar(Dir, "/find", "^Error$", "Actualizaciones autom")
        Assert.False(File.Exists(Sitio.Temporal & "/new.txt"))
        Sitio.Ejecutar(Dir, "/install /m:client", "Actualizaciones autom")
        Assert.Empty(Instalados())
    End Sub
End Class
