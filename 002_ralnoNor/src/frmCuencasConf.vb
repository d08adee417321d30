' Lets the user pick two MDT files, one with elevations and one with orientations, checks each
' with DaButiAux and stores its full name in sMDE25 or sMDTOR. Load must run first: it points the
' txtBuscar and cmdBuscar arrays at the designer controls and fills the boxes from the stored
' names. Browsing checks a file at once and records the result in bOK. Accept rechecks only the
' entries not already marked good. The form closes only after bCerrarForm is set by one of its two
' buttons.
Imports brimeTec.funMDT
Imports funGene.funGene
Imports funGene.funMisce
Imports funGene
Imports System.Windows.Forms.Screen
Imports funGene.clsArchivo
Public Class frmCuencasConf
	Inherits braraZo.ctlFormRelleno

	Private txtBuscar(1) As System.Windows.Forms.TextBox
	Private cmdBuscar(1) As System.Windows.Forms.Button
	Private bOK(1) As Boolean
	Private oArchivo As clsArchivo
	Private bRestoreDirectory As Boolean
	Private nTipoOperacion As Integer
	Private bCerrarForm As Boolean = False
	Private bTodoOK As Boolean = False

	''' <summary>
	''' Index 0 checks the elevation box and index 1 the orientation box; any other index returns
	''' False. Nothing is stored when the check fails.
	''' </summary>
	Private Function DaButi(ByVal Index As Integer) As Boolean
		Dim oArch As clsArchivo

		DaButi = False

		Select Case Index
			Case 0
				oArch = New clsArchivo(Me.txtBuscar_0.Text.Trim, "", "", "")
				If Not brimeTec.funMDT.DaButiAux(oArch, "El archivo MDT con los datos de elevaciones") Then Exit Function
				sMDE25 = oArch.NombreCompleto
			Case 1
				oArch = New clsArchivo(Me.txtBuscar_1.Text.Trim, "", "", "")
				If Not brimeTec.funMDT.DaButiAux(oArch, "El archivo MDT con los datos de orientación") Then Exit Function
				sMDTOR = oArch.NombreCompleto
		End Select

		DaButi = True
	End Function

	Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
		' WM_SYSCOMMAND with the low four bits masked equal to SC_SIZE is dropped, so the
		' system-menu Size command cannot resize the dialog.
		If m.Msg = &H112 Then
			If (m.WParam.ToInt32() And &HFFF0) = &HF000 Then
				Return
			End If
		End If

		MyBase.WndProc(m)
	End Sub

	Private Sub BAceptar_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click
		' The flag is set before Close, otherwise FormClosing would cancel the close.
		bCerrarForm = True
		Me.DialogResult = Windows.Forms.DialogResult.Cancel
		Me.Close()
	End Sub

	'BUTTON: Aceptar
	Private Sub BAceptar_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_1.Click
		Dim cur As System.Windows.Forms.Cursor
		Dim i As Integer

		cur = System.Windows.Forms.Cursor.Current
		System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

		For i = 0 To Me.txtBuscar.Length - 1
			' OrElse skips DaButi when browsing already validated the entry, so only typed or
			' unchecked text is rechecked; the loop stops at the first failure with bTodoOK False.
			bTodoOK = If(bOK(i) = True OrElse DaButi(i) = True, True, False)
			If Not bTodoOK Then
				Exit For
			End If
		Next i

		System.Windows.Forms.Cursor.Current = cur

		If bTodoOK Then
			bCerrarForm = True
			Me.DialogResult = Windows.Forms.DialogResult.OK
			Me.Close()
		End If
	End Sub

	Private Sub cmdBuscar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBuscar_1.Click, cmdBuscar_0.Click
		Dim oArchivo As New clsArchivo
		Dim oArch As clsArchivo
		Dim Index As Integer
		Dim cPath As String
		Dim cmdb As System.Windows.Forms.Button = eventSender

		Index = getIndex(cmdb.Name)
		Select Case Index
			Case 0, 1
				cPath = brimeTec.funCapas.strMDT
				oArchivo.Filtro = cPath
				' Only the first selected file from the returned array is used.
				oArch = buscaArchivo(True, "Selección de archivo MDT...", oArchivo.PathArchivo(), "", "bin", cPath, 0, False)(0)
				txtBuscar(Index).Text = oArch.NombreCompleto
				If DaButi(Index) Then
					bOK(Index) = True
				Else
					bOK(Index) = False
					' A rejected file is cleared from the box so the dialog does not show it.
					txtBuscar(Index).Text = ""
				End If
		End Select
	End Sub

	Private Sub frmCuencasConf_FormClosing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.FormClosing
		' Closing from the title bar or Alt+F4 is cancelled until a button sets bCerrarForm.
		e.Cancel = Not bCerrarForm
	End Sub

	Private Sub frmCuencasConf_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then BAceptar_1_Click(sender, e)
	End Sub

	Private Sub frmCuencasConf_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
		Dim i As Integer

		With Me
			' Only the location is applied, which centres the form on the primary screen; for
			' example, a 400-pixel form on a 1920 screen gets x = 760.
			.SetBounds((PrimaryScreen.Bounds.Width - .Width) \ 2, (PrimaryScreen.Bounds.Height - .Height) \ 2, 0, 0, System.Windows.Forms.BoundsSpecified.Location)
		End With

		txtBuscar(0) = txtBuscar_0
		cmdBuscar(0) = cmdBuscar_0
		txtBuscar(1) = txtBuscar_1
		cmdBuscar(1) = cmdBuscar_1

		txtBuscar(0).Text = sMDE25
		txtBuscar(1).Text = sMDTOR

		' Starting False means Accept validates whatever text Load put in the boxes.
		bOK(0) = False
		bOK(1) = False
	End Sub

	Public Sub New(ByRef oCadena As clsArchivo, ByVal RestoreDirectory As Boolean, ByVal Opcion As Integer)
		Me.oArchivo = oCadena
		bRestoreDirectory = RestoreDirectory
		nTipoOperacion = Opcion

		InitializeComponent()
	End Sub
End Class
