' Assorted desktop helpers, grouped by task. Bytes and strings convert through a fixed
' accented-character table. Per-product settings and a recent-project list are kept under a
' product key in HKCU\Software. Images and maps are saved to files whose extension picks the
' format, and fonts are loaded from embedded resources. Small system probes check the admin role,
' motherboard serial, directory write access and COM creation. EscribeUltimoAcceso rebuilds the
' recent list through DevuelveListaUltimosAccesos and EscribeAcceso, and it returns False unless
' the List subkey that EscribeRegistro creates already exists.
Imports System.Runtime.InteropServices
Imports System.Text

Public Module funMisce

	''' <summary>
	''' Decodes one character per byte through the Byte overload of AscExtra. Bytes below 32 and
	''' byte 255 add nothing, so the result can be shorter than the array. An empty array gives "".
	''' </summary>
	Public Function Bytes2String(ByVal aBytes() As Byte) As String
		bytes2String = ""
		Dim n As Integer

		For n = 0 To UBound(aBytes)
			bytes2String = bytes2String & AscExtra(aBytes(n))
		Next n
	End Function

	''' <summary>
	''' Four bytes have fixed capitals: 181, 214, 224 and 233 become Á, Í, Ó and Ú. Other bytes from
	''' 169 to 254 go through Chr. Bytes from 32 to 168 are decoded with code page 850, and all
	''' remaining values return "".
	''' </summary>
	Private Function AscExtra(ByVal nnn As Byte) As String
		AscExtra = ""
		Select Case nnn
			Case 181 : AscExtra = "Á"
			Case 214 : AscExtra = "Í"
			Case 224 : AscExtra = "Ó"
			Case 233 : AscExtra = "Ú"
			Case Else
				If 32 <= nnn And 254 >= nnn Then
					If nnn >= 169 Then
						AscExtra = Chr(nnn)
					Else
						Dim enc As Encoding = Encoding.GetEncoding(850)
						Dim charArray() As Byte = New Byte(0) {nnn}
						AscExtra = enc.GetString(charArray)
					End If
				End If
		End Select
	End Function

	''' <summary>
	''' The caller must size aBytes to at least nDesde + sCadena.Length elements. Each character
	''' fills one byte, e.g. "Ñ" with nDesde 2 writes 165 into aBytes(2).
	''' </summary>
	Public Sub String2Bytes(ByVal sCadena As String, ByRef aBytes() As Byte, Optional ByVal nDesde As Integer = 0)
		Dim n As Integer

		For n = 0 To sCadena.Length - 1
			aBytes(n + nDesde) = AscExtra(Mid(sCadena, n + 1, 1))
		Next n
	End Sub
	''' <summary>
	''' Fixed byte codes for Spanish accented letters and marks, e.g. "é" gives 130. Any other
	''' character falls back to Asc, which uses the current ANSI code page.
	''' </summary>
	Private Function AscExtra(ByVal sCar As String) As Byte
		Select Case sCar
			Case "Á" : AscExtra = 181
			Case "É" : AscExtra = 144
			Case "Í" : AscExtra = 214
			Case "Ó" : AscExtra = 224
			Case "Ú" : AscExtra = 233
			Case "Ü" : AscExtra = 154
			Case "Ñ" : AscExtra = 165
			Case "á" : AscExtra = 160
			Case "é" : AscExtra = 130
			Case "í" : AscExtra = 161
			Case "ó" : AscExtra = 162
			Case "ú" : AscExtra = 163
			Case "ü" : AscExtra = 129
			Case "ñ" : AscExtra = 164
			Case "ª" : AscExtra = 166
			Case "º" : AscExtra = 167
			Case "¿" : AscExtra = 168
			Case Else : AscExtra = Asc(sCar)
		End Select
	End Function

	''' <summary>
	''' Returns "" when the product key or its "Application Path" value is missing. Otherwise it
	''' returns whatever funGene.buscaDir gives for that path; the rest of this module treats ""
	''' from buscaDir as not found.
	''' </summary>
	Public Function CompruebaRegistro(ByVal sExe As String) As String
		CompruebaRegistro = ""

		Dim RegKey As Microsoft.Win32.RegistryKey
		Dim sCadena As String
		Dim sDir As String

		sCadena = "Software\Obterio\" & sExe

		RegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sCadena)

		If RegKey IsNot Nothing Then
			sCadena = "Application Path"
			sDir = RegKey.GetValue(sCadena)

			If sDir IsNot Nothing Then
				CompruebaRegistro = funGene.buscaDir(sDir, FileAttribute.Normal)
			End If
		End If
	End Function
	''' <param name="esaClase">Elemento que cerramos/salimos</param>
	''' <param name="bHayCambios">TRUE si tiene modificaciones el item</param>
	''' <param name="sMensaje">Mensaje a mostrar</param>
	Public Function confirCerrar(ByRef esaClase As funDeclara.IConNombre_Guarda, _
															 ByRef bHayCambios As Boolean, _
															 ByVal sMensaje As String) As Boolean
		confirCerrar = True
		If Not bHayCambios Then Exit Function

		Select Case MessageBox.Show(sMensaje, APLI_GENE_ITEM_GUARDAR, _
																MessageBoxButtons.YesNoCancel, _
																MessageBoxIcon.Exclamation, _
																MessageBoxDefaultButton.Button1)

			Case Windows.Forms.DialogResult.Yes
				confirCerrar = esaClase.guardar()
			Case Windows.Forms.DialogResult.No
				esaClase.HayCambios = False
				confirCerrar = True
			Case Else
				confirCerrar = False
		End Select
	End Function
	''' <summary>
	''' Builds one entry per product subkey, pairing the key name with its "Version" in sCampo and
	''' its "Version date" in sAlias. A missing value becomes "", and an absent root key gives an
	''' empty list.
	''' </summary>
	Public Function controlVersiones() As Generic.List(Of funDeclara.vTipoDuploObjeto)
		Dim mLista As New Generic.List(Of funDeclara.vTipoDuploObjeto)
		Dim miKey As String
		Dim sCadena As String
		Dim sVer As String
		Dim sFech As String
		Dim RegKey As Microsoft.Win32.RegistryKey

		sCadena = "Software\Obterio"
		RegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sCadena)
		If RegKey Is Nothing Then Return mLista

		' GetSubKeyNames is evaluated once before the loop, so reassigning RegKey inside the loop
		' does not disturb the iteration.
		For Each cKey As String In RegKey.GetSubKeyNames()
			miKey = cKey

			sCadena = "Software\Obterio\" & miKey
			RegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sCadena)
			If RegKey IsNot Nothing Then
				sCadena = "Version"
				sVer = RegKey.GetValue(sCadena)
				If sVer IsNot Nothing Then sVer = sVer Else sVer = ""

				sCadena = "Version date"
				sFech = RegKey.GetValue(sCadena)
				If sFech IsNot Nothing Then sFech = sFech Else sFech = ""

				mLista.Add(New funDeclara.vTipoDuploObjeto( _
					New funDeclara.vCampos With {.sCampo = sVer, .sAlias = sFech}, miKey))
			End If
		Next
		Return mLista
	End Function
	''' <summary>
	''' Any failure jumps to L0 and returns False, so a partial write is possible. The version is
	''' built as major.minor.build of mLocation, e.g. "2.5.31", and the version date is that file's
	''' last write time.
	''' </summary>
	Public Function EscribeRegistro(ByVal mLocation As String, _
																	ByVal sProductName As String, _
																	ByVal sExecutablePath As String) As Boolean
		On Error GoTo L0
		Dim aFecha As Date
		Dim nAccess As Long
		Dim regKey As Microsoft.Win32.RegistryKey
		Dim sItem As String
		Dim sValue As String

		sItem = "Software\Obterio\" & sProductName
		regKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(sItem)

		sItem = ""
		sValue = System.Diagnostics.FileVersionInfo.GetVersionInfo(mLocation).Comments
		regKey.SetValue(sItem, sValue)

		sItem = "Application Path"
		sValue = sExecutablePath
		regKey.SetValue(sItem, sValue)

		sItem = "Version"
		sValue = System.Diagnostics.FileVersionInfo.GetVersionInfo(mLocation).FileMajorPart & "." & _
			System.Diagnostics.FileVersionInfo.GetVersionInfo(mLocation).FileMinorPart & "." & _
			System.Diagnostics.FileVersionInfo.GetVersionInfo(mLocation).FileBuildPart
		regKey.SetValue(sItem, sValue)

		aFecha = System.IO.File.GetLastWriteTime(mLocation)
		sItem = "Version date"
		sValue = Format(aFecha, "dd/MM/yyyy")
		regKey.SetValue(sItem, sValue)

		sItem = "Last Access"
		sValue = Format(Now(), "dd/MM/yyyy")
		regKey.SetValue(sItem, sValue)

		' The access counter is stored as a string and incremented; a missing value counts as 0,
		' so the first run stores "1".
		sItem = "Access"
		sValue = regKey.GetValue(sItem)
		nAccess = IIf(sValue Is Nothing, 0, CInt(sValue))
		sValue = nAccess + 1
		regKey.SetValue(sItem, sValue)

		sItem = "Software\Obterio\" & sProductName & "\List"
		regKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(sItem)

		sItem = ""
		sValue = "List of last access"
		regKey.SetValue(sItem, sValue)

		' Count is seeded to "0" only when absent, so an existing recent list keeps its numbering.
		sItem = "Count"
		sValue = regKey.GetValue(sItem)
		If sValue Is Nothing Then
			sValue = "0"
			regKey.SetValue(sItem, sValue)
		End If

		regKey.Close()
		Return True

L0:
		Return False
	End Function
	Public Function EscribeUltimoAcceso(ByVal sProductName As String, _
																			ByVal sProyecto As String, _
																			ByVal nLimite As Integer) As Boolean
		Dim sDir As String
		Dim regKey As Microsoft.Win32.RegistryKey
		Dim sItem As String
		Dim lista As ArrayList
		Dim n As Integer
		Dim nStart As Integer
		Dim nEnd As Integer

		' The limit is kept within 1 to 10 by funMates.fMin and fMax.
		nLimite = funMates.fMax(1, funMates.fMin(nLimite, 10))

		sItem = "Software\Obterio\" & sProductName & "\List"
		regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sItem, True)
		If regKey Is Nothing Then Return False

		lista = DevuelveListaUltimosAccesos(sProductName)
		' The loop walks backwards because entries are removed during it. The current project,
		' blank entries and paths buscaDir cannot find are dropped, so the project is written
		' once, last.
		For n = lista.Count - 1 To 0 Step -1
			sDir = lista.Item(n)
			If sDir = sProyecto OrElse sDir.Trim = "" OrElse buscaDir(sDir, FileAttribute.Normal) = "" Then
				lista.Remove(sDir)
			End If
		Next n
		'Recreamos los accesos
		Microsoft.Win32.Registry.CurrentUser.DeleteSubKey(sItem)
		regKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(sItem)
		sItem = ""
		sDir = "List of last access"
		regKey.SetValue(sItem, sDir)

		' This keeps only the newest nLimite - 1 entries, leaving room for sProyecto. For example,
		' with 12 entries and a limit of 5, nStart is 8, entries 8 to 11 are rewritten as values 0
		' to 3, and the project becomes value 4.
		nStart = lista.Count - nLimite + 1
		nStart = funMates.fMax(0, nStart)
		nEnd = lista.Count - 1
		For n = nStart To nEnd
			sDir = lista.Item(n)
			EscribeAcceso(sProductName, sDir)
		Next n

		EscribeAcceso(sProductName, sProyecto)
		Return True
	End Function
	''' <summary>
	''' Appends one entry: the value is named by the current Count, and Count is raised by one. For
	''' example, Count "3" stores the project under "3" and sets Count to "4". A blank project or a
	''' missing List key returns False.
	''' </summary>
	Private Function EscribeAcceso(ByVal sProductName As String, ByVal sProyecto As String) As Boolean
		If sProyecto.Trim = "" Then Return False

		Dim regKey As Microsoft.Win32.RegistryKey
		Dim sItem As String
		Dim sValue As String
		Dim nAccess As Long

		sItem = "Software\Obterio\" & sProductName & "\List"
		regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sItem, True)
		If regKey IsNot Nothing Then

			sItem = "Count"
			sValue = regKey.GetValue(sItem)
			nAccess = IIf(sValue Is Nothing, 0, CInt(sValue))
			sValue = (nAccess + 1).ToString
			regKey.SetValue(sItem, sValue)
			sItem = nAccess.ToString
			sValue = sProyecto
			regKey.SetValue(sItem, sValue)

			Return True
		End If
		Return False
	End Function
	''' <summary>
	''' Only numeric value names are read, which skips the default value and "Count". The order
	''' is the names' numeric order, oldest first.
	''' </summary>
	Public Function DevuelveListaUltimosAccesos(ByVal sProductName As String) As ArrayList
		Dim sCadena As String
		Dim regKey As Microsoft.Win32.RegistryKey
		Dim sItem As String
		Dim sValue As String

		DevuelveListaUltimosAccesos = New ArrayList
		sItem = "Software\Obterio\" & sProductName & "\List"
		regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sItem, False)
		If regKey Is Nothing Then Return DevuelveListaUltimosAccesos

		' Non-numeric names sort as -1 and are skipped by the IsNumeric check. Entries whose path
		' is blank or not found by buscaDir are left out.
		For Each sCadena In regKey.GetValueNames.OrderBy(Function(sNombre) If(IsNumeric(sNombre), CDbl(sNombre), -1))
			If IsNumeric(sCadena) Then
				sValue = regKey.GetValue(sCadena).ToString
				If sValue.Trim.Length > 0 AndAlso buscaDir(sValue, FileAttribute.Normal) <> "" Then
					DevuelveListaUltimosAccesos.Add(sValue)
				End If
			End If
		Next
	End Function
	''' <summary>
	''' Tries to create the COM object for the given ProgID. Any failure, including an unregistered
	''' class, yields False.
	''' </summary>
	Public Function ComprobarAplicacion(ByVal Clase_Application As String) As Boolean
		Dim oCls As Object
		ComprobarAplicacion = False
		Try
			oCls = CreateObject(Clase_Application)
			ComprobarAplicacion = oCls IsNot Nothing
		Catch
			ComprobarAplicacion = False
		Finally
			oCls = Nothing
		End Try
	End Function

	''' <summary>
	''' Overwrites the whole file with 0xFF bytes, flushes, and then deletes it. An empty file gives
	''' Tama = -1, so zero bytes are written before the delete.
	''' </summary>
	Public Function borradoSeguroDeArchivo(ByVal Ruta As String) As Boolean
		Dim Fi As New IO.FileInfo(Ruta)
		Dim Tama As Long = Fi.Length - 1
		Dim FileS As IO.FileStream
		Dim ArrB As Byte() = Nothing

		' The stream is opened before the Try, so a missing or locked file raises to the caller
		' instead of returning False.
		FileS = New IO.FileStream(Ruta, IO.FileMode.Open, IO.FileAccess.Write, IO.FileShare.None)
		ReDim ArrB(Tama)
		For I As Long = 0 To Tama
			ArrB(I) = 255
		Next
		Try
			SetAttr(Ruta, vbNormal)
			FileS.Seek(0, IO.SeekOrigin.Begin)
			FileS.Write(ArrB, 0, ArrB.Length)
			FileS.Flush()
			FileS.Close()
			FileS = Nothing
			My.Computer.FileSystem.DeleteFile(Ruta)
			Return True
		Catch ex As Exception
			Return False
		End Try
	End Function
	Public Function borradoSeguroDeArchivo(ByVal oArchivo As clsArchivo) As Boolean
		Return borradoSeguroDeArchivo(oArchivo.NombreCompleto)
	End Function

	Public Function EsAdministrador() As Boolean
		My.User.InitializeWithWindowsUser()
		Return My.User.IsInRole(ApplicationServices.BuiltInRole.Administrator)
	End Function
	''' <summary>
	''' Each resource is looked up as "&lt;assembly name&gt;.&lt;resource name&gt;", and names with
	''' no matching stream are skipped. Every font found is copied to unmanaged memory, added to the
	''' returned collection and passed to funApi.AddFontMemResourceEx.
	''' </summary>
	Public Function getFont(ByVal FontResource() As String, ByVal aEnsamblado As Reflection.Assembly) As System.Drawing.Text.PrivateFontCollection
		Dim sNombreEnsamblado As String = aEnsamblado.GetName.Name.ToString()

		getFont = New System.Drawing.Text.PrivateFontCollection
		Dim font As Integer
		Dim fuentes As IO.Stream
		For font = 0 To FontResource.GetUpperBound(0)
			fuentes = aEnsamblado.GetManifestResourceStream(sNombreEnsamblado & "." & FontResource(font))
			If (fuentes IsNot Nothing) Then
				Dim arrFont As Byte() = New Byte(fuentes.Length) {}
				fuentes.Read(arrFont, 0, CInt(fuentes.Length))
				Dim intPtrFont As IntPtr = Marshal.AllocHGlobal(Marshal.SizeOf(GetType(Byte)) * arrFont.Length)
				Marshal.Copy(arrFont, 0, intPtrFont, arrFont.Length)
				getFont.AddMemoryFont(intPtrFont, arrFont.Length)
				Dim i As Integer = 1
				funApi.AddFontMemResourceEx(intPtrFont, arrFont.Length, 0, i)
				Marshal.FreeHGlobal(intPtrFont)
			End If
		Next
	End Function

	''' <summary>
	''' Creates a new bitmap the size of the control, hands it back through miIma and returns a
	''' Graphics that draws on it.
	''' </summary>
	Public Function getGraphicsObject(ByVal oControl As Control, ByRef miIma As Image) As Graphics
		Dim miIma2 As Bitmap
		miIma2 = New Bitmap(oControl.Width, oControl.Height)
		miIma = (CType(miIma2, Image))
		Return Graphics.FromImage(miIma2)
	End Function
	Public Function getGraphicsObject(ByVal PBox As PictureBox) As Graphics
		' A property passed ByRef is copied back after the call, so the PictureBox's Image, and in
		' the overloads below the BackgroundImage, is replaced by the new blank bitmap.
		Return getGraphicsObject(PBox, PBox.Image)
	End Function
	Public Function getGraphicsObject(ByVal oFormu As Form) As Graphics
		Return getGraphicsObject(oFormu, oFormu.BackgroundImage)
	End Function
	Public Function getGraphicsObject(ByVal oPanPan As Panel) As Graphics
		Return getGraphicsObject(oPanPan, oPanPan.BackgroundImage)
	End Function

	''' <summary>
	''' Returns the number after the last underscore, e.g. "txtDato_12" gives 12. With no
	''' underscore, or non-numeric text such as "a_x", it gives 0.
	''' </summary>
	Public Function getIndex(ByVal sNombre As String) As Integer
		Dim n As Integer = 0

		Try
			n = InStrRev(sNombre, "_")
			If n > 0 Then
				Return CInt(Val(Mid(sNombre, n + 1)))
			Else
				Return 0
			End If
		Catch ex As Exception
			Return 0
		End Try
	End Function

	''' <summary>
	''' The resource base name is resolved in the assembly that defines the form's type. A lookup
	''' failure returns Nothing.
	''' </summary>
	Public Function getRecurso(ByVal formato As Form, ByVal esosRecursos As String, ByVal NombreRecurso As String) As Object
		Dim res As New System.Resources.ResourceManager(esosRecursos, formato.GetType.Assembly)
		Try
			getRecurso = res.GetObject(NombreRecurso)
		Catch ex As Exception
			getRecurso = Nothing
		End Try
	End Function
	''' <summary>
	''' Graba una imagen en BMP
	''' </summary>
	Public Function grabaIma2BMP(ByVal miImagen As Image) As Boolean
		Dim sLista As String
		Dim bOK As Boolean
		Dim oArchivo As New clsArchivo

		sLista = ""
		bOK = False

		sLista &= APLI_GENE_AVISO61 & " (*.bmp)|*.bmp|"
		sLista &= "JPEG (*.jpg)|*.jpg|"
		sLista &= "GIF (*.gif)|*.gif|"
		sLista &= "TIFF (*.tif)|*.tif|"
		sLista &= APLI_GENE_AVISO62 & " (*.wmf)|*.wmf|"
		sLista &= "Windows Enhanced Metafile (*.emf)|*.emf|"
		sLista &= APLI_GENE_AVISO63 & " (*.bmp,*.jpg,*.gif,*.tif,*.wmf,*.emf)|*.bmp;*.jpg;*.gif;*.tif;*.wmf;*.emf"
		' The order of ext matches the cases of num2Formato, so the position funMatriz.EnMatriz
		' returns for the lower-cased extension selects the format. Any other value falls back to
		' Bmp.
		Dim ext As String() = {"bmp", "jpg", "gif", "tif", "wmf", "emf"}
		oArchivo = CType(buscaArchivo(False, oArchivo, APLI_GENE_AVISO60, sLista, 0, False)(0), clsArchivo)
		' An empty NombreCompleto is taken to mean no file was chosen, and the function returns
		' False without saving.
		If oArchivo.NombreCompleto <> "" Then
			Dim formatimo As Imaging.ImageFormat
			Try
				formatimo = num2Formato(funMatriz.EnMatriz(ext, oArchivo.ExtensionArchivo().ToLower))
				miImagen.Save(oArchivo.NombreCompleto, formatimo)
				bOK = True
			Catch ex As Exception
				MsgBox(ex.Message, MsgBoxStyle.Critical, APLI_GENE_AVISO32 & " " & oArchivo.NombreCompleto)
			End Try
		End If
		Return bOK
	End Function
	Public Function grabaMap2BMP(ByVal miFormMapa As funDeclara.IDibujable,
															 Optional ByVal nTipo As Byte = 0) As Boolean
		Dim oArchivo As New clsArchivo(miFormMapa.Nombre.Replace("/", "-"), "", "", "")
		Dim sLista As String = ""

		grabaMap2BMP = False

		oArchivo.Nombre = miFormMapa.Nombre

		sLista &= APLI_GENE_AVISO61 & " (*.bmp)|*.bmp|"
		sLista &= "JPEG (*.jpg)|*.jpg|"
		sLista &= "GIF (*.gif)|*.gif|"
		sLista &= "TIFF (*.tif)|*.tif|"
		sLista &= APLI_GENE_AVISO62 & " (*.wmf)|*.wmf|"
		sLista &= "Windows Enhanced Metafile (*.emf)|*.emf|"
		sLista &= APLI_GENE_AVISO63 & " (*.bmp,*.jpg,*.gif,*.tif,*.wmf,*.emf)|*.bmp;*.jpg;*.gif;*.tif;*.wmf;*.emf"
		oArchivo = CType(buscaArchivo(False, oArchivo, APLI_GENE_AVISO60, sLista, 0, False)(0), clsArchivo)
		If oArchivo.NombreCompleto <> "" Then
			grabaMap2BMP = grabaMap2BMP(miFormMapa, oArchivo, nTipo)
		End If
	End Function
	Public Function grabaMap2BMP(ByVal miFormMapa As funDeclara.IDibujable, _
																				 ByVal oArchivo As clsArchivo, _
																				 Optional ByVal nTipo As Byte = 0) As Boolean
		Dim formatimo As Imaging.ImageFormat
		Dim miIma As Image

		Try
			Dim ext As String() = {"bmp", "jpg", "gif", "tif", "wmf", "emf"}
			formatimo = num2Formato(funMatriz.EnMatriz(ext, oArchivo.ExtensionArchivo().ToLower))
			' The map image comes from grabaMap2Imagen, and any exception during encoding or
			' writing is shown in a message box and returns False.
			miIma = grabaMap2Imagen(miFormMapa, 0)
			miIma.Save(oArchivo.NombreCompleto, formatimo)
			Return True
		Catch ex As Exception
			MsgBox(ex.Message, MsgBoxStyle.Critical, APLI_GENE_AVISO32 & " " & oArchivo.NombreCompleto)
			Return False
		End Try
	End Function
	Public Function grabaMap2Imagen(ByVal miFormMapa As funDeclara.IDibujable, _
															 Optional ByVal nTipo As Byte = 0) As Image
		Return miFormMapa.generaImagen(False, nTipo)
	End Function
	''' <summary>
	''' Encodes the image into memory in the given format. If encoding fails, it returns an empty
	''' array rather than Nothing.
	''' </summary>
	Public Function ImageToByteArray(ByVal laImagen As Image, ByVal elFormato As System.Drawing.Imaging.ImageFormat) As Byte()
		Dim stream As New System.IO.MemoryStream
		Try
			laImagen.Save(stream, elFormato)
			Return stream.ToArray()
		Catch ex As Exception
			Return New Byte() {}
		End Try
	End Function
	Public Function num2Formato(ByVal nFormatoImagen As Integer) As Imaging.ImageFormat
		Select Case nFormatoImagen
			Case 0 : Return Imaging.ImageFormat.Bmp
			Case 1 : Return Imaging.ImageFormat.Jpeg
			Case 2 : Return Imaging.ImageFormat.Gif
			Case 3 : Return Imaging.ImageFormat.Tiff
			Case 4 : Return Imaging.ImageFormat.Wmf
			Case 5 : Return Imaging.ImageFormat.Emf
			Case Else : Return Imaging.ImageFormat.Bmp
		End Select
	End Function
	''' <summary>
	''' Removes the dots and pads on the right with zeros to three characters before conversion. For
	''' example, "1.2" becomes "120", "1.2.3" becomes "123" and "1.10.2" becomes "1102".
	''' </summary>
	Public Function numVersion(ByVal sVersion As String) As Integer
		Dim sCadena As String

		sCadena = sVersion.Replace(".", "").PadRight(3, "0"c)
		Return CInt(ToNumber(sCadena))
	End Function
	''' <summary>
	''' Queries WMI for baseboards and returns the first non-blank serial number. Entries whose
	''' property read fails are skipped, and "" is returned when none is found.
	''' </summary>
	Public Function placaBaseNumero() As String
		Dim searcher As New Management.ManagementObjectSearcher("root\CIMV2", _
			"SELECT * FROM Win32_BaseBoard")
		Dim queryCollection As Management.ManagementObjectCollection
		Dim itemCollection As Management.ManagementObject
		Dim sCadena As String = ""

		queryCollection = searcher.Get()
		For Each itemCollection In queryCollection
			Try
				sCadena = itemCollection.GetPropertyValue("SerialNumber").ToString
				If sCadena.Trim <> "" Then
					Return sCadena
				End If
			Catch
			End Try
		Next
		Return ""
	End Function
	''' <summary>
	''' #Prueba si se puede escribir en ese directorio.
	''' </summary>
	''' <param name="oArchivo">Archivo cuyo directorio se comprueba.</param>
	''' <returns>Retorna True o False.</returns>
	Public Function sePuedeEscribirEnDir(ByVal oArchivo As clsArchivo) As Boolean
		Return sePuedeEscribirEnDir(oArchivo.PathBarra())
	End Function
	''' <summary>
	''' Probes by creating temp.txt with DeleteOnClose, so an existing temp.txt in that directory is
	''' overwritten and removed. An empty path makes Substring throw, which is caught and returns
	''' False.
	''' </summary>
	Public Function sePuedeEscribirEnDir(ByVal sPath As String) As Boolean
		Dim I As System.IO.FileStream
		sePuedeEscribirEnDir = False
		Try
			If sPath.Substring(sPath.Length - 1, 1) <> "\" Then sPath &= "\"
			I = IO.File.Create(sPath & "temp.txt", 1, IO.FileOptions.DeleteOnClose)
			I.Close()
			sePuedeEscribirEnDir = True
		Catch ex As Exception
		End Try
	End Function

	''' <summary>
	''' Attribute that attaches a text to an item, such as an enum member, readable through Texto.
	''' </summary>
	Public Class EnumDescripcion
		Inherits Attribute

		Private _texto As String
		Public ReadOnly Property Texto() As String
			Get
				Return _texto
			End Get
		End Property

		Public Sub New(ByVal eseTexto As String)
			_texto = eseTexto
		End Sub
	End Class

End Module
