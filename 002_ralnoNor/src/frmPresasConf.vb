' Runs a modal settings dialog with two rows. Row 0 picks a database file that must hold both dam
' tables, and row 1 picks a folder of 1:25,000 binary terrain files. Each browse button fills its
' text box and validates it at once through DaButi, which writes the accepted paths into shared
' fields of funPresas and funDeclara and marks the row in bOK. Accepting revalidates any row not
' yet marked, and closes with OK only when both rows pass. The window closes only after a button
' handler sets bCerrarForm, because the Closing event is cancelled otherwise and WndProc swallows
' the system-menu Close.
Option Strict Off
Option Explicit On

Imports funGene.funGene
Imports funGene.funApi
Imports funGene.funMisce
Imports funGene.funConver

Public Class frmPresasConf
    Inherits braraZo.ctlFormRelleno
    'Rellenos y textos

    Private txtBuscar(1) As System.Windows.Forms.TextBox
    Private cmdBuscar(1) As Button
    Private picDesde(1) As System.Windows.Forms.Panel

    ''' <summary>
    ''' One flag per row, set only by a successful browse, so that accepting can skip rows already
    ''' checked.
    ''' </summary>
    Private bOK(1) As Boolean
    Private oArchivo As funGene.clsArchivo
    Private bRestoreDirectory As Boolean
    Private nTipoOperacion As Integer
    ''' <summary>
    ''' Gate read by the Closing handler; stays False until one of the two buttons decides to close.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    Private bTodoOK As Boolean = False

    'Devuelve true/false si el archivo existe o no
    Private Function DaButi(ByVal Index As Integer) As Boolean
        Dim oTexto As funGene.clsArchivo
        Dim sSQL As String
        Dim datosConsulta As DataTable

        ' Starts False and becomes True only if the chosen case reaches the end without jumping to
        ' Salida, so any failed check returns False with any globals set before it left in place.
        DaButi = False

            Select Case Index
                Case 0 'T.Presas
                    ' The same column list is queried from both tables, so a database passes only
                    ' if the default table and the user table each have every one of these
                    ' columns; a Nothing result is read as a wrong database.
                    sSQL = "[ID]" & "," & "[CUENCA]" & "," & "[TRAMO]" & "," & "[PUNTO]" & "," & "[ALTO]" & "," & "[ITEM]" & "," & "[X_PUNTO]" & "," & "[Y_PUNTO]" & "," & "[X_DCHA]" & "," & "[Y_DCHA]" & "," & "[X_IZDA]" & "," & "[Y_IZDA]" & "," & "[ANCHO]" & "," & "[ALT_MEDIA]" & "," & "[SUP_EMBAL]" & "," & "[VOL_EMBAL]" & "," & "[VERTIENTE]" & "," & "[APORTACION]" & "," & "[V_REGULADO]" & "," & "[V_REBOSADO]" & "," & "[REGULACION]" & "," & "[DIAS_AGUA]" & "," & "[PRECIPITAC]" & "," & "[C_ESCORREN]" & "," & "[NO_PERME]" & "," & "[UTILIZA]" & "," & "[REFEREN]" & "," & "[OBSERVA]" & "," & "[XMIN]" & "," & "[YMIN]" & "," & "[XMAX]" & "," & "[YMAX]" & "," & "[X_Y]" & "," & "[ELI_MANU]"
                    datosConsulta = funGene.funADO.SacaTabla("SELECT TOP 1 " & sSQL & " FROM " & funPresas.sTablaPresasDef & " ", txtBuscar(Index).Text, 0, "")
                    If datosConsulta Is Nothing Then
                        MsgBox("La base de datos " & txtBuscar(Index).Text & " no es correcta.", MsgBoxStyle.OkOnly)
                        GoTo Salida
                    End If
                    datosConsulta = funGene.funADO.SacaTabla("SELECT TOP 1 " & sSQL & " FROM " & funPresas.sTablaPresasUsu & " ", txtBuscar(Index).Text, 0, "")
                    If datosConsulta Is Nothing Then
                        MsgBox("La base de datos " & txtBuscar(Index).Text & " no es correcta.", MsgBoxStyle.OkOnly)
                        GoTo Salida
                    End If

                    oTexto = New funGene.clsArchivo(txtBuscar(Index).Text, "", "", "")

                    ' The working directory becomes the database's own folder with a trailing
                    ' separator, and a Cuencas subfolder is created under it if absent.
                    funPresas.dirTrabajoPresas = oTexto.PathBarra
                    ' Writes the accepted name into the clsArchivo object received by the
                    ' constructor, so whoever holds that object sees the new file.
                    oArchivo.NombreCompleto = oTexto.NombreCompleto
                    If buscaDir(funPresas.dirTrabajoPresas & "Cuencas", vbDirectory) = "" Then System.IO.Directory.CreateDirectory(funPresas.dirTrabajoPresas & "Cuencas")

                Case 1 'directorio de los MDT 1:25.000 en binarios
                    Dim sBuscar As String

                    sBuscar = txtBuscar(Index).Text.Trim
                    ' A trailing backslash is forced so the file names below join to the folder
                    ' correctly, for example "D:\mdt" becomes "D:\mdt\MDE_25.bin".
                    If Not sBuscar.EndsWith("\") Then sBuscar = sBuscar & "\"

                    oTexto = New funGene.clsArchivo(sBuscar & "MDE_25.bin", "", "", "")
                    ' Five files are required in a fixed order; the first one DaButiAux rejects
                    ' stops the check, and the files after it are not looked at.
                    If brimeTec.funMDT.DaButiAux(oTexto, "El archivo MDT 1:25.000 con los datos de elevaciones") = False Then GoTo Salida
                    funDeclara.sMDE25 = oTexto.NombreCompleto
                    oTexto = New funGene.clsArchivo(sBuscar & "MDUE_25.bin", "", "", "")
                    If brimeTec.funMDT.DaButiAux(oTexto, "El archivo MDT 1:25.000 con los datos de número de curva") = False Then GoTo Salida
                    funDeclara.sMDTUE = oTexto.NombreCompleto
                    oTexto = New funGene.clsArchivo(sBuscar & "MDPER_25.bin", "", "", "")
                    If brimeTec.funMDT.DaButiAux(oTexto, "El archivo MDT 1:25.000 con los datos de permeabilidad") = False Then GoTo Salida
                    funDeclara.sMDTPER = oTexto.NombreCompleto
                    oTexto = New funGene.clsArchivo(sBuscar & "MDU_25.bin", "", "", "")
                    If brimeTec.funMDT.DaButiAux(oTexto, "El archivo MDT 1:25.000 con los datos de usos del suelo") = False Then GoTo Salida
                    funDeclara.sMDTUSO = oTexto.NombreCompleto
                    oTexto = New funGene.clsArchivo(sBuscar & "MDOR_25.bin", "", "", "")
                    If brimeTec.funMDT.DaButiAux(oTexto, "El archivo MDT 1:25.000 con los datos de orientación") = False Then GoTo Salida
                    funDeclara.sMDTOR = oTexto.NombreCompleto

                    ' Taken from the last required file, which equals the chosen folder with its
                    ' trailing separator.
                    funDeclara.dirMDT25 = oTexto.PathBarra

                    oTexto = New funGene.clsArchivo(sBuscar & "MDP_25.bin", "", "", "")
                    ' The MDP_25.bin file is optional: when it is missing the check still passes
                    ' and sMDTPND keeps its previous value.
                    If buscaDir(oTexto.NombreCompleto, vbNormal) <> "" Then
                        funDeclara.sMDTPND = oTexto.NombreCompleto
                    End If
            End Select

            DaButi = True
Salida:
    End Function

	Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
		'Trap the WM_SYSCOMMAND message in the WndProc procedure and examine
		'the low-order 4 bits of the WParam value. If the value is $F060, the
		'user has selected the close command from the main menu.
		If m.Msg = WM_SYSCOMMAND Then 'Look for a system command
			' Masking with &HFFF0 drops the low four bits before comparing, so every variant of
			' the close command is caught and the message never reaches the base class.
			If (m.WParam.ToInt32() And &HFFF0&) = SC_CLOSE Then Exit Sub 'User choose Close from the system menu
		End If
		MyBase.WndProc(m)

	End Sub

    Private Sub BAceptar_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click
        bCerrarForm = True
        ' Cancelling still needs bCerrarForm set first, or the Closing handler would block the
        ' close.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BAceptar_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_1.Click
        Dim iIndex As Integer
        Dim TempMousePointer As System.Windows.Forms.Cursor

        TempMousePointer = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        For iIndex = 0 To txtBuscar.Length - 1
            ' OrElse skips DaButi for rows already marked good; an unmarked row, including a
            ' prefilled one, is validated from its text box now.
            bTodoOK = bOK(iIndex) OrElse DaButi(iIndex)
            If bTodoOK = False Then Exit For
        Next iIndex

        System.Windows.Forms.Cursor.Current = TempMousePointer

        If bTodoOK = True Then
            bCerrarForm = True
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub cmdBuscar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBuscar_0.Click, cmdBuscar_1.Click
        Dim oTexto As funGene.clsArchivo = New funGene.clsArchivo
        Dim indice As Integer
        Dim oControl As System.Windows.Forms.Button
        Dim fic As System.Windows.Forms.DialogResult
        Dim sDir As String = ""

        oControl = CType(eventSender, Button)
        indice = getIndex(oControl.Name)

        Select Case indice
            Case 0 'Selección de archivo de la tabla de presas
                Dim sExt As String = oArchivo.Filtro
                ' buscaArchivo returns an array and only its first file is used; the filter comes
                ' from the object passed to the constructor.
                oTexto = buscaArchivo(True, oArchivo, "Selección de archivos...", sExt, 0, False)(0)
                txtBuscar(indice).Text = oTexto.NombreCompleto
                If DaButi(indice) = True Then
                    bOK(indice) = True
                Else
                    txtBuscar(indice).Text = ""
                    bOK(indice) = False
                End If
            Case 1 'Selección del directorio de los archivos MDT 1:25.000 en binario
                sDir = funDeclara.dirMDT25
                With New FolderBrowserDialog

                    .Description = oArchivo.Filtro
                    .SelectedPath = sDir

                    fic = .ShowDialog
                    ' Cancel and an empty OK both leave the text box and bOK unchanged; any other
                    ' dialog result jumps to Salida with the same effect.
                    If fic = Windows.Forms.DialogResult.Cancel Then Exit Sub
                    If fic = Windows.Forms.DialogResult.OK Then
                        If .SelectedPath = "" Then Exit Sub
                    Else
                        GoTo Salida
                    End If

                    sDir = .SelectedPath
                    ' The folder is given a trailing backslash before it is shown and stored,
                    ' matching the form DaButi builds its file names from.
                    If sDir.Substring(sDir.Length - 1, 1) <> "\" Then sDir = sDir & "\"
                End With

                txtBuscar(indice).Text = sDir
                If DaButi(indice) = True Then
                    ' The folder is saved as the default only after every required file is found,
                    ' so a rejected folder never replaces the previous one.
                    funDeclara.dirMDT25 = sDir
                    bOK(1) = True
                Else
                    txtBuscar(indice).Text = ""
                    bOK(1) = False
                End If
        End Select
Salida:
    End Sub

    Private Sub frmPresasConf_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Cancels every close attempt until a button handler has set bCerrarForm.
        e.Cancel = Not bCerrarForm
    End Sub

    Private Sub frmPresasConf_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter runs the same path as the accept button, including validation and the
            ' conditional close.
            Me.BAceptar_1_Click(sender, e)
        End If
    End Sub

    Private Sub frmPresasConf_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Centres the form on the primary screen; only X and Y are applied, so the zero size is
        ' ignored. For example, a 1920-pixel-wide screen and a 600-pixel-wide form give X = (1920
        ' - 600) \ 2 = 660.
        Me.SetBounds((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)

        picDesde(0) = picDesde_0
        txtBuscar(0) = txtBuscar_0
        cmdBuscar(0) = cmdBuscar_0

        txtBuscar(1) = txtBuscar_1
        cmdBuscar(1) = cmdBuscar_1

        ' The rows are prefilled from the current file and the stored MDT folder, but these values
        ' are not validated here.
        txtBuscar(0).Text = oArchivo.NombreCompleto
        txtBuscar(1).Text = funDeclara.dirMDT25

        ' Both rows start unmarked, so accepting without browsing still runs DaButi on the
        ' prefilled values.
        bOK(0) = False
        bOK(1) = False
    End Sub

    Public Sub New(ByRef oCadena As funGene.clsArchivo, ByVal RestoreDirectory As Boolean, ByVal Opcion As Integer)
        MyBase.New()
        ' The object is kept by reference, and DaButi later writes the accepted database name back
        ' into it.
        oArchivo = oCadena
        bRestoreDirectory = RestoreDirectory
        nTipoOperacion = Opcion

        InitializeComponent()
    End Sub
End Class
