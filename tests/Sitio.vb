Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Starts the stand-in update site (stubs/site.sh) once for every test, on the port of App.config
Public Class Sitio
    Implements IDisposable
    Public Shared ReadOnly Aqui As String = AppDomain.CurrentDomain.BaseDirectory
    Public Shared ReadOnly Raiz As String = Path.GetFullPath(Path.Combine(Aqui, "../../../.."))
    Public Shared ReadOnly Temporal As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "/Siabuc9/actS9"
    Private Shared ReadOnly Carpetas As String = Path.Combine(Path.GetTempPath(), "s9updater.Tests")
    Public Shared ReadOnly Web As String = Path.Combine(Carpetas, "sitio")
    Private ReadOnly Servidor As Process

    Public Sub New()
        If Directory.Exists(Carpetas) Then Directory.Delete(Carpetas, True)
        Servidor = Process.Start("bash", Raiz & "/stubs/site.sh 8917 " & Web)
        For intento = 1 To 240
            Try
                Using cliente As New Net.WebClient
                    cliente.DownloadString(Configuration.ConfigurationManager.AppSettings("http_path") & "index.txt")
                End Using
                Return
            Catch ex As Net.WebException
                Threading.Thread.Sleep(500)
            End Try
        Next
        Throw New TimeoutException("stubs/site.sh no respondió")
    End Sub

    ' Copies the built program into a folder of its own, with this project's settings
    Public Shared Function Carpeta() As String
        Dim dir = Path.Combine(Carpetas, Path.GetRandomFileName())
        Directory.CreateDirectory(dir)
        For Each archivo In Directory.GetFiles(Aqui, "*.dll").Append(Path.Combine(Aqui, "s9updater.exe"))
            File.Copy(archivo, Path.Combine(dir, Path.GetFileName(archivo)))
        Next
        File.Copy(AppDomain.CurrentDomain.SetupInformation.ConfigurationFile, dir & "/s9updater.exe.config")
        Return dir
    End Function

    ' Runs the program from its folder as a user does, and closes with Enter each dialog named, in turn.
    ' After a dialog, Mono may end the program with 255 as it finalizes that dialog (see Dialogos)
    Public Shared Function Ejecutar(dir As String, argumentos As String, ParamArray dialogos() As String) As Integer
        Dim inicio As New ProcessStartInfo("mono", "s9updater.exe " & argumentos) With {.WorkingDirectory = dir, .UseShellExecute = False}
        inicio.EnvironmentVariables("MONO_IOMAP") = "all"
        Using programa = Process.Start(inicio)
            For Each dialogo In dialogos
                Dim xdotool = Process.Start("timeout", "30 xdotool search --sync --name """ & dialogo & """")
                xdotool.WaitForExit()
                Assert.Equal(0, xdotool.ExitCode)
                Threading.Thread.Sleep(500)
                Process.Start("xdotool", "key Return").WaitForExit()
                Threading.Thread.Sleep(500)
            Next
            Assert.True(programa.WaitForExit(60000))
            Return programa.ExitCode
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Servidor.Kill()
    End Sub
End Class

<CollectionDefinition("Sitio")>
Public Class SitioCollection
    Implements ICollectionFixture(Of Sitio)
End Class

' Closes each dialog that the form opens, and keeps its text
Public Class Dialogos
    Implements IDisposable
    Public ReadOnly Textos As New List(Of String)
    Private ReadOnly Cerrados As New List(Of Form)
    Private WithEvents Reloj As New Timer With {.Interval = 200, .Enabled = True}

    Private Sub Reloj_Tick(sender As Object, e As EventArgs) Handles Reloj.Tick
        For Each dialogo In Application.OpenForms.Cast(Of Form)().Where(Function(f) Not TypeOf f Is Form1).ToList()
            Textos.Add(dialogo.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dialogo))
            dialogo.Close()
            Cerrados.Add(dialogo)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Reloj.Dispose()
        ' Mono finalizes an undisposed dialog with a layout of its owner, which fails off the form's thread
        Cerrados.ForEach(Sub(f) f.Dispose())
    End Sub
End Class
