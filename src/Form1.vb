Imports System.Windows.Forms
Imports Ionic.Zip
Public Class Form1

    ' datos sebre la fecha de compilación de este ejecutable
    ' me sirve para saber si graba una version mas reciente en el sistema
    Const COMPILATION_DATE = "20150608"
    ' nombre del modulo a actualizar
    Dim strUpdateModule As String
    ' version del modulo a actualizar
    Dim strCurrentVersion As String
    ' bandera que indica si es por busqueda o directo
    Dim blnFind As Boolean = False
    ' datos que se usan para generación del log
    Dim strLog As String = ""
    Dim strLogAction As String = ""
    Dim blnBeta As Boolean = False
    Dim blnReadMe As Boolean = False
    ' ruta del directorio temportal
    Dim strTempUpdatesPath As String
    ' arreglo con los nombres de los modulos
    Dim module_names(8) As String

    Private Function IsRunning(ModuleName As String) As Boolean
        ' funcion que verifica que el programa no esté en memoria
        Return Process.GetProcessesByName(ModuleName).Length > 0
    End Function

    Private Sub UnzipIt(ZipFileName As String, TargetDir As String)
        ' funcion que descomprime los datos
        ' para esta funcion es necesario agregar a references
        ' la dll "Ionic.Zip.dll"
        Try
        Using zip As ZipFile = ZipFile.Read(ZipFileName)
            For Each zipEntries In zip
                zipEntries.Extract(TargetDir, ExtractExistingFileAction.OverwriteSilently)
            Next
        End Using
        Catch ex As Exception
            MsgBox("No se pudo extraer el archivo de actualización." & vbCrLf & _
                    "Verifique que el archivo Ionic.zip.dll se encuentre" & vbCrLf & _
                    "en el directorio SIABUC9", MsgBoxStyle.Critical, "Actualizaciones SIABUC9")
            Throw
        End Try
    End Sub

    Private Function ParseCommandLineArgs(Argument As String) As String
        ' funcion que verifica que tipos de parametros 
        ' se ejecutaron al llamar a este ejecutable        
        Dim strReturn As String = ""
        For Each param As String In My.Application.CommandLineArgs
            If param.ToLower.StartsWith(Argument.ToLower) Then
                strReturn = param.Remove(0, Argument.Length)
                If strReturn = "" Then
                    strReturn = param.Remove(0, 1).Trim
                End If
            End If
        Next
        Return strReturn
    End Function

    Private Sub GetUpdates(Modulo As String, State As Boolean, FileName As String)
        ' funcion que verifica cual modulo se actualizará
        ' necesita 3 datos 
        ' Modulo = nombre del modulo a actualizar
        ' state = bandera que indica si se actualizara o no
        ' en caso de encontrarse una nueva version
        ' FileName = el valor es el nombre del archivo 
        ' ejemplo: analisis_20150105.exe contiene toda la informacion correspondiente
        ' a sus actualizaciones.        
        Try
            Select Case Modulo.ToUpper
                Case "ADMINISTRACION"
                    ShowUpdate(lblAdministracion, chkAdministracion, State, FileName)
                Case "ADQUISICIONES"
                    ShowUpdate(lblAdquisiciones, chkAdquisiciones, State, FileName)
                Case "ANALISIS"
                    ShowUpdate(lblAnalisis, chkAnalisis, State, FileName)
                Case "CONSULTA"
                    ShowUpdate(lblConsulta, chkConsulta, State, FileName)
                Case "CONVERSION"
                    ShowUpdate(lblConversion, chkConversion, State, FileName)
                Case "INVENTARIO"
                    ShowUpdate(lblInventario, chkInventario, State, FileName)
                Case "PRESTAMO"
                    ShowUpdate(lblPrestamo, chkPrestamo, State, FileName)
                Case "SERVICIOS"
                    ShowUpdate(lblServicios, chkServicios, State, FileName)
                Case "S9UPDATER"
                    ' verifica si existe una actualizacion del s9updater
                    If State Then
                        If FileName.Contains(" ") Then
                            FileName = Mid(FileName, 1, FileName.IndexOf(" "))
                        End If
                        IO.File.AppendAllText(strTempUpdatesPath & "\new.txt", FileName.Trim())
                    End If
            End Select
        Catch ex As Exception
            MsgBox("No se pudo generar el archivo de actualización.", MsgBoxStyle.Critical, _
                       "Error en función GetUpdates()")
        End Try
    End Sub

    Private Sub ShowUpdate(LabelModulo As Label, CheckModule As CheckBox, State As Boolean, FileName As String)
        ' funcion que cambia el texto de la label y del checkbox de acuerdo 
        ' a lo que viene en el archivo "new.txt"
        ' la variable state es un boolean donde si es True, significa que existe
        ' una actualizacion
        Try
            ' ajusta el texto de la etiqueta
            LabelModulo.Tag = ""
            If LabelModulo.Text.Contains("[") Then
                LabelModulo.Text = Mid(LabelModulo.Text, 1, LabelModulo.Text.IndexOf("[")).Trim
            End If
            ' verifica si hay una actualizacion
            If Not State Then
                ' si no hay actualizaciones cambia el texto del label correspondiente
                ' y se oculta el checkbox relacionado con el modulo..
                LabelModulo.Text &= " [Su versión está actualizada]"
            Else
                ' en caso de que si exista una actualizacion cambiar el texto del label
                LabelModulo.Text &= " " & Mid(FileName, FileName.IndexOf("[") + 1)
                LabelModulo.Tag = FileName
                If FileName.Contains(" ") Then
                    LabelModulo.Tag = Mid(FileName, 1, FileName.IndexOf(" "))
                End If
                IO.File.AppendAllText(strTempUpdatesPath & "\new.txt", LabelModulo.Tag + vbCrLf)
            End If
            CheckModule.Visible = State
            CheckModule.Checked = State
        Catch ex As Exception
            MsgBox("No se pudo generar el archivo de actualización.", MsgBoxStyle.Critical, _
                       "Error en función ShowUpdate()")
        End Try

    End Sub

    Private Function GetHTTPFile(ThisFile As String, Optional Silent As Boolean = False) As Double
        ' funcion que nos sirve para bajar archivos
        Dim lngSize As Double
        Dim intAnswer As Integer
        Dim strModuleName As String
        Dim strModuleExe As String = ""
        ThisFile = ThisFile.Trim
        Dim http_path As String = Configuration.ConfigurationManager.AppSettings("http_path")
        If blnBeta Then
            http_path = http_path & "beta/"
        End If
        http_path &= ThisFile
        Dim _HTTP As Net.HttpWebRequest
        Dim response As Net.HttpWebResponse

        Try
            ' verifica que el archivo con su URL exista. 
            ' si no lo encuentra mostrara una advertencia y continuara
            ' El archivo index.txt contiene las rutas de los archivos
            ' a descargar.
            _HTTP = Net.HttpWebRequest.Create(http_path)
            response = _HTTP.GetResponse
            lngSize = response.ContentLength
            strLogAction &= vbCrLf & DateTime.Now.ToString & " - Descargando archivo " & http_path & " - OK"
        Catch ex As Exception
            If ThisFile = "index.txt" Then
                http_path = "la de actualizaciones."
            Else
                http_path = Mid(http_path, InStrRev(http_path, "/") + 1)
            End If
            If Not Silent Then
                MessageBox.Show("No se pudo obtener " & http_path & vbCrLf & _
                    "Posibles causas:" & vbCrLf & _
                    "1) El archivo fue removido" & vbCrLf & _
                    "2) Error en el servidor SIABUC", "Error", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            strLogAction &= vbCrLf & DateTime.Now.ToString & " - Descargando indice de actualizaciones - ERROR"
            strLogAction &= vbCrLf & DateTime.Now.ToString & ex.Message
            Return 0
        End Try

        Try
            ' dentro del objeto de respuesta (response) se guarda el contenido
            ' en el HTTPStream, para descargarlo se debe pasar un Stream para cargar 
            ' el contenido
            Using stream As IO.Stream = response.GetResponseStream()
                ' cambiar extension temporal
                ThisFile = ThisFile.Replace("index.txt", "actS9.tmp")
                Using FileStream As New IO.FileStream(strTempUpdatesPath & "\" & ThisFile, IO.FileMode.Create)
                    Dim Buffer(2047) As Byte
                    Dim Read As Integer = 0
                    Do
                        ' aqui es donde se lee el contenido del stream en el buffer
                        Read = stream.Read(Buffer, 0, Buffer.Length)
                        ' aqui se envia el contenido del buffer al archivo que se está grabando
                        FileStream.Write(Buffer, 0, Read)
                    Loop While Read <> 0
                    ' cierra el stream del internet
                    stream.Close()
                    ' permite grabar el archivo si aun existe informacion en el buffer
                    FileStream.Flush()
                    ' limpia buffer y cierra el archivo
                    FileStream.Close()
                End Using
                ' cierra el stream del internet
                stream.Close()
            End Using
            strLogAction &= vbCrLf & DateTime.Now.ToString & " - Guardando indice de actualizaciones temporal - OK"
        Catch ex As Exception
            If Not Silent Then
                MessageBox.Show("No se pudo guardar el archivo " & ThisFile & vbCrLf & _
                "Posibles causas:" & vbCrLf & vbCrLf & _
                "1) Está usando una cuenta limitada de windows" & vbCrLf & _
                "2) El archivo está corrupto", "Error", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            strLogAction &= vbCrLf & DateTime.Now.ToString & " - Guardando indice de actualizaciones temporal - ERROR"
            Return 0
        End Try

        intAnswer = MsgBoxResult.No
        strModuleName = ""
        Try
            If ThisFile <> "actS9.tmp" Then
                ' nombre del modulo
                strModuleName = Mid(ThisFile, 1, ThisFile.IndexOf("_"))
                ' para descargar el resto de los archivos
                ' necesito esto para saber el nombre del exe
                strModuleExe = strModuleName & ".exe"
                If strModuleExe.StartsWith("s9updater") Then
                    strModuleExe = strModuleExe.Replace(".exe", ".tmp")
                End If
                Select Case strModuleName.ToLower
                    Case "analisis"
                        strModuleName = "análisis"
                    Case "prestamo"
                        strModuleName = "préstamo"
                    Case "s9tools"
                        strModuleName = "administración"
                End Select
                ' verifica que el programa no esté en ejecución.
                ' si lo está se cierra siempre y cuando acepte
                ' cerrarlo el usuario, si no, la actualizacion 
                ' se pondra en cola para la proxima ocasión
                If strUpdateModule <> "" Then
                    ' verifica si se trata de una instalacion silenciosa
                    ' o no
                    If strUpdateModule <> "s9updater" Then
                        Dim Prs() As Process
                        ' cerrando proceso
                        Prs = System.Diagnostics.Process.GetProcessesByName(Mid(ThisFile, 1, ThisFile.IndexOf("_")))
                        For Each thisProcess In Prs
                            thisProcess.Kill()
                        Next thisProcess
                        intAnswer = MsgBoxResult.Yes
                        strLogAction &= vbCrLf & DateTime.Now.ToString & " - Verificando que el módulo no esté en ejecución - OK"
                    End If
                Else
                    ' si no se está instalando en forma automática
                    intAnswer = MsgBoxResult.Retry
                    While IsRunning(Mid(ThisFile, 1, ThisFile.IndexOf("_"))) And intAnswer <> MsgBoxResult.Cancel
                        intAnswer = MsgBox("El módulo de " & strModuleName & " se está ejecutando en el equipo." & vbCrLf & _
                              "Cierre el módulo de " & strModuleName & " para terminar la actualización.", MsgBoxStyle.RetryCancel Or _
                              MsgBoxStyle.Critical, "Actualizaciones automáticas")
                    End While
                End If

                ' verifica que el usuario no le haya dado cancelar                
                If intAnswer <> MsgBoxResult.Cancel Then
                    ' verifica que el directoría exista
                    If Not IO.Directory.Exists(AppDomain.CurrentDomain.BaseDirectory & "\old_versions") Then
                        IO.Directory.CreateDirectory(AppDomain.CurrentDomain.BaseDirectory & "\old_versions")
                    End If
                    ' En el directorio old_versions se copia la versión anterior
                    ' del programa.
                    If IO.File.Exists(AppDomain.CurrentDomain.BaseDirectory & "\old_versions\" & strModuleExe) Then
                        IO.File.Delete(AppDomain.CurrentDomain.BaseDirectory & "\old_versions\" & strModuleExe)
                    End If
                    If IO.File.Exists(strModuleExe) Then
                        IO.File.Move(strModuleExe, AppDomain.CurrentDomain.BaseDirectory & "\old_versions\" & strModuleExe)
                    End If
                    ' descomprime el archivo
                    Try
                        UnzipIt(strTempUpdatesPath & "\" & ThisFile, AppDomain.CurrentDomain.BaseDirectory)
                    Catch
                        ' si no se pudo descomprimir regresa la versión anterior
                        If IO.File.Exists(AppDomain.CurrentDomain.BaseDirectory & "\old_versions\" & strModuleExe) Then
                            IO.File.Move(AppDomain.CurrentDomain.BaseDirectory & "\old_versions\" & strModuleExe, strModuleExe)
                        End If
                        Throw
                    End Try
                    ' verifica que no sea una instalacion automatica
                    If intAnswer = MsgBoxResult.Yes And Not Silent Then
                        ' ejecuta el modulo actualizado
                        Shell(AppDomain.CurrentDomain.BaseDirectory & "\" & strModuleExe, AppWinStyle.NormalFocus)
                    End If
                    strLogAction &= vbCrLf & DateTime.Now.ToString & " - Moviendo versión anterior a old_versions - OK"
                Else
                    Return 0
                End If
            End If
        Catch ex As Exception
            strLogAction &= vbCrLf & DateTime.Now.ToString & " - ERROR"
            strLogAction &= vbCrLf & DateTime.Now.ToString & ex.Message
            Return 0
        End Try
        If strModuleName <> "" Then
            strLog &= strModuleName & vbCrLf
        End If
        Return lngSize
    End Function

    Private Function GetModuleVersion(Modulo As String, ByRef FileName As String) As String
        ' funcion que obtiene la version de un modulo
        ' a partir de lo que tiene el archivo index.txt
        Dim strFile As String
        Dim lngItem As Integer
        Dim strInfo As String
        Dim strData() As String

        Try
            strFile = IO.File.ReadAllText(strTempUpdatesPath & "\actS9.tmp")
            strData = strFile.Split(vbCrLf)
            For lngItem = 0 To strData.Length - 1
                strData(lngItem) = strData(lngItem).Trim
                If strData(lngItem) <> "" Then
                    If strData(lngItem).ToLower.StartsWith(Modulo.ToLower) Then
                        ' extrae el nombre del archivo
                        FileName = strData(lngItem)
                        strInfo = Mid(strData(lngItem), strData(lngItem).IndexOf("_") + 2, 8)
                        strLogAction &= vbCrLf & DateTime.Now.ToString & " - Comparando versión del módulo - OK"
                        Return strInfo
                    End If
                End If
            Next
        Catch ex As Exception
            MsgBox(ex, MsgBoxStyle.Critical, "Error al obtener versión del módulo " & Modulo)
            strLogAction &= vbCrLf & DateTime.Now.ToString & " - Comparando versión del módulo - ERROR"
        End Try
        Return ""
    End Function

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strValue As String
        Dim strData() As String
        Dim strModule As String = ""
        ' nombres de los modulos reales q se actualizan
        module_names(0) = "adquisiciones"
        module_names(1) = "analisis"
        module_names(2) = "conversion"
        module_names(3) = "consulta"
        module_names(4) = "inventario"
        module_names(5) = "prestamo"
        module_names(6) = "servicios"
        module_names(7) = "administracion"
        ' actualiza al actualizador
        module_names(8) = "s9updater"
        ' carga la ruta de actualizaciones
        Try
            strTempUpdatesPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Siabuc9"
            IO.Directory.CreateDirectory(strTempUpdatesPath)
            strTempUpdatesPath = strTempUpdatesPath & "\actS9"
            IO.Directory.CreateDirectory(strTempUpdatesPath)
            strLogAction = DateTime.Now.ToString & " - Creando directorio temporal - OK"
        Catch ex As Exception
            MsgBox("No se pudo crear el directorio temporal" & vbCrLf & strTempUpdatesPath & "\actS9", MsgBoxStyle.Information, "Actualizaciones automáticas")
            Application.Exit()
        End Try
        strCurrentVersion = ""
        ' si no hay parametros de ejecucion entonces se muestra la pantalla
        If My.Application.CommandLineArgs.Count > 0 Then

            strValue = ParseCommandLineArgs("/m:")
            If strValue <> "" Then
                ' se asigna el valor "m" solo si se encuentra
                strUpdateModule = strValue.ToLower
            End If
            strValue = ParseCommandLineArgs("/v:")
            If strValue <> "" Then
                ' se asigna el valor "v" solo si se encuentra
                strCurrentVersion = strValue.ToLower
            End If
            strValue = ParseCommandLineArgs("/beta")
            If strValue.ToLower = "beta" Then
                ' cuando el valor de beta sea beta, se buscarán versiones beta.
                blnBeta = True
            End If
            strValue = ParseCommandLineArgs("/find")
            If strValue.ToLower = "find" Then
                ' cuando el valor de find sea find, se buscan actualizaciones y se termina.
                blnFind = True
                btnFetch_Click(Me, New System.EventArgs)
            End If

            ' si en la línea de entrada aparece el parámetro install
            ' entonces no muestra el formulario y ejecuta los updates
            strValue = ParseCommandLineArgs("/install")
            If strValue.ToLower = "install" Then
                ' solo se actualiza si se envio un modulo
                ' (client, server o un modulo especifico)
                If strUpdateModule <> "" Then
                    If IO.File.Exists(strTempUpdatesPath & "\new.txt") Then
                        ' si se encontró una actualización se cierra el formulario
                        ' y se efectúa el update.
                        strValue = ""
                        strValue = IO.File.ReadAllText(strTempUpdatesPath & "\new.txt")
                        strData = strValue.ToLower.Split(vbCrLf)
                        For lngLoop As Integer = 0 To strData.Length - 1
                            strData(lngLoop) = strData(lngLoop).Trim
                            If strData(lngLoop).StartsWith("s9updater") Then
                                If Mid(strData(lngLoop), strData(lngLoop).IndexOf("_") + 2, 8) > COMPILATION_DATE Then
                                    ' aqui copiare el valor del modulo en cuestion, descargando el s9updater
                                    ' hare el intercambio de el módulo en cuestión, descargare el actualizador
                                    ' y volvere a poner el valor original como estab
                                    strModule = strUpdateModule
                                    strUpdateModule = "s9updater"
                                    ' el segundo parametro en true porque no se va a mostrar
                                    GetHTTPFile(strData(lngLoop), True)
                                    strUpdateModule = strModule
                                End If
                                ' se elimina la info del s9updater del arreglo
                                ' para no ejecutar el actualizador otra vez.
                                strData(lngLoop) = ""
                                Exit For
                            End If
                        Next
                        If strUpdateModule.ToLower = "client" Then
                            For lngLoop As Integer = 0 To strData.Length - 1

                                ' Antes se actualizaba a client en pruebas entonces no se mandaba
                                ' nada al servidor al actualizar, ahora que está liberado hay que
                                ' evitar que se actualice en red interna los ejecutables del servidor
                                If strData(lngLoop) <> "" And _
                                    Not strData(lngLoop).StartsWith("administracion") And _
                                    Not strData(lngLoop).StartsWith("conversion") Then
                                    GetHTTPFile(strData(lngLoop), True)
                                End If
                            Next
                        ElseIf strUpdateModule.ToLower = "server" Then
                            ' cuando el equipo es el servidor, se actualizarán 
                            ' los modulos administracion y conversion
                            For lngLoop As Integer = 0 To strData.Length - 1
                                If strData(lngLoop).StartsWith("administracion") Or _
                                   strData(lngLoop).StartsWith("conversion") Then
                                    GetHTTPFile(strData(lngLoop), True)
                                End If
                            Next
                        Else
                            If strUpdateModule.ToLower <> "s9updater" Then
                                ' actualiza solo el modulo indicado
                                For lngLoop As Integer = 0 To strData.Length - 1
                                    If strData(lngLoop) <> "" Then
                                        If strData(lngLoop).StartsWith(strUpdateModule.ToLower) Then
                                            If GetHTTPFile(strData(lngLoop), False) > 0 Then
                                                MsgBox("El módulo se actualizó correctamente.", MsgBoxStyle.Information, _
                                                   "Actualizaciones automáticas")
                                                Exit For
                                            Else
                                                Exit For
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        End If
                        strLogAction &= vbCrLf & DateTime.Now.ToString & " - Proceso de actualización terminado - OK"
                    Else
                        ' si no hay actualizaciones entonces sale el mensaje.
                        MsgBox("No se encontraron actualizaciones disponibles", MsgBoxStyle.Information, _
                                                      "Actualizaciones automáticas")
                    End If
                End If
                ' si es automatico solo genera el log en timpath
                IO.File.WriteAllText(strTempUpdatesPath & "\log_" & DateTime.Now.ToString("yyyyMMdd") & ".txt", _
                 strLogAction)
                Application.Exit()
                End
            End If
        End If
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        End
    End Sub

    Private Sub lblAdministracion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblAdministracion.Click
        chkAdministracion.Checked = Not chkAdministracion.Checked
    End Sub

    Private Sub lblAdquisiciones_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblAdquisiciones.Click
        chkAdquisiciones.Checked = Not chkAdquisiciones.Checked

    End Sub

    Private Sub lblAnalisis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblAnalisis.Click
        chkAnalisis.Checked = Not chkAnalisis.Checked
    End Sub

    Private Sub lblConsulta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblConsulta.Click
        chkConsulta.Checked = Not chkConsulta.Checked
    End Sub

    Private Sub lblConversion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblConversion.Click
        chkConversion.Checked = Not chkConversion.Checked
    End Sub

    Private Sub lblInventario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblInventario.Click
        chkInventario.Checked = Not chkInventario.Checked
    End Sub

    Private Sub lblPrestamo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPrestamo.Click
        chkPrestamo.Checked = Not chkPrestamo.Checked

    End Sub

    Private Sub lblServicios_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblServicios.Click
        chkServicios.Checked = Not chkServicios.Checked

    End Sub

    Private Sub chkBeta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBeta.CheckedChanged
        ' elimina la info
        blnBeta = chkBeta.Checked
        For Each lblLabels As Label In GroupBox1.Controls.OfType(Of Label)()
            If lblLabels.Text.Contains("[") Then
                lblLabels.Text = lblLabels.Text.Substring(0, lblLabels.Text.IndexOf("[") - 1)
            End If
            lblLabels.Tag = ""
        Next
        For Each chkCheckBox As CheckBox In GroupBox1.Controls.OfType(Of CheckBox)()
            chkCheckBox.Visible = False
        Next
    End Sub

    Private Sub btnFetch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFetch.Click
        Dim blnhasupdates As Boolean
        Dim strInfo As String
        Dim fiModule As IO.FileInfo
        Dim lngLoop As Integer
        Dim strModuleVersion As String


        Me.Cursor = Cursors.WaitCursor
        btnFetch.Enabled = False
        BtnUpdate.Enabled = False
        ' borra el directorio temporal
        If IO.Directory.Exists(strTempUpdatesPath) Then
            IO.Directory.Delete(strTempUpdatesPath, True)
        End If
        ' vuelve a crear el directorio
        IO.Directory.CreateDirectory(strTempUpdatesPath)
        ' descarga el archivo de actualizaciones
        If GetHTTPFile("index.txt", False) > 0 Then
            ' lee el contenido del archivo de actualizaciones. Si no encuentra 
            ' el archivo, se detendrá el proceso
            Try
                For lngLoop = 0 To module_names.Length - 1
                    strInfo = ""
                    ' guarda si en el equipo no hay modulos
                    blnhasupdates = True
                    fiModule = My.Computer.FileSystem.GetFileInfo(module_names(lngLoop) & ".exe")
                    strModuleVersion = GetModuleVersion(module_names(lngLoop), strInfo)
                    GetUpdates(module_names(lngLoop), False, strInfo)

                    If strInfo <> "" Then
                        If strCurrentVersion = "" Then
                            If fiModule.Exists Then
                                ' si el módulo ya existe en el sistema habrá verificación 
                                ' de fechas.
                                If Format(fiModule.LastWriteTime, "yyyyMMdd") < strModuleVersion Then
                                    blnhasupdates = True
                                Else
                                    blnhasupdates = False
                                End If
                            End If
                        ElseIf strCurrentVersion < strModuleVersion Then
                            ' si existe la variable de actualizar la version
                            ' se hace la comparacion pues habrá verificación 
                            ' de las versiones
                            blnhasupdates = True
                        Else
                            ' si la version no es anterior, no hay actualizacion
                            blnhasupdates = False
                        End If

                        ' el actualizador siempre se muestra porque la ultima 
                        ' version del actualizador puede ser actualizada en algun 
                        ' momento
                        If blnhasupdates Or module_names(lngLoop).StartsWith("s9updater") Then
                            GetUpdates(module_names(lngLoop), True, strInfo)
                            BtnUpdate.Enabled = True
                        End If
                    End If
                Next
            Catch ex As Exception

            End Try
        Else
            ' si no encuentra el archivo mostrará el mensaje.
            MsgBox("No se encontraron actualizaciones." & vbCrLf & _
                   "Su sistema está actualizado.", MsgBoxStyle.Information, "Actualizaciones automáticas")
        End If
        If blnFind Then
            End
        End If
        btnFetch.Enabled = True
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub BtnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUpdate.Click
        BtnUpdate.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        strLog = ""
        If lblAdministracion.Tag <> "" And chkAdministracion.Checked Then
            GetHTTPFile(lblAdministracion.Tag, False)
        End If
        If lblAdquisiciones.Tag <> "" And chkAdquisiciones.Checked Then
            GetHTTPFile(lblAdquisiciones.Tag, False)
        End If
        If lblAnalisis.Tag <> "" And chkAnalisis.Checked Then
            GetHTTPFile(lblAnalisis.Tag, False)
        End If
        If lblConsulta.Tag <> "" And chkConsulta.Checked Then
            GetHTTPFile(lblConsulta.Tag, False)
        End If
        If lblConversion.Tag <> "" And chkConversion.Checked Then
            GetHTTPFile(lblConversion.Tag, False)
        End If
        If lblInventario.Tag <> "" And chkInventario.Checked Then
            GetHTTPFile(lblInventario.Tag, False)
        End If
        If lblPrestamo.Tag <> "" And chkPrestamo.Checked Then
            GetHTTPFile(lblPrestamo.Tag, False)
        End If
        If lblServicios.Tag <> "" And chkServicios.Checked Then
            GetHTTPFile(lblServicios.Tag, False)
        End If
        Me.Cursor = Cursors.Default
        BtnUpdate.Enabled = True
        ' muestra un mensaje solo si se actualizó algún módulo
        If strLog <> "" Then
            MsgBox("Se actualizaron los siguientes módulos:" & vbCrLf & strLog, MsgBoxStyle.Information, "Actualizaciones automáticas")
            btnFetch_Click(Me, New System.EventArgs)
        End If
    End Sub
End Class
