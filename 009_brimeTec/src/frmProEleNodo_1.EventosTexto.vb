' Validates and stores the values a user types into the text boxes of the node-element form. When
' a general data box (txtDatos) loses focus, its number is clamped to a per-field range, written
' back and copied into form fields or aVar slots. The txtVol boxes make a 36-box grid with
' select-all on focus, numeric-only keys, keyboard navigation and clipboard copy and paste. When a
' txtVol box loses focus, its value is clamped and saved into aVolMax, aVolMin or aVolOtro by
' index band.
Imports brimeTec.funGrafos
Imports funGene.funMates
Imports funGene.funMisce
Imports funGene.funExtensiones
Imports funGene.funValidaTeclas
Imports funGene.funTextos

Partial Public Class frmProEleNodo_1
	Inherits System.Windows.Forms.Form

    '*** Vars para los volúmenes

'-------------------------------;-)--------------------------------------------

	Private Sub txtDatos_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
	txtDatos_7.LostFocus, txtDatos_9.LostFocus, txtDatos_8.LostFocus, txtDatos_11.LostFocus, _
	txtDatos_10.LostFocus, txtDatos_13.LostFocus, txtDatos_14.LostFocus, txtDatos_18.LostFocus, _
	txtDatos_17.LostFocus, txtDatos_0.LostFocus, txtDatos_21.LostFocus, txtDatos_1.LostFocus, _
	txtDatos_2.LostFocus, txtDatos_19.LostFocus

	Dim objTxt As TextBox
	Dim nIndice As Integer
	Dim nValor As Single
	Dim nMax, nMin As Single
	Dim bValido As Boolean
		'*** coge el box que le ha llamado
		objTxt = CType(sender, TextBox)
		'*** Saca el índice (que valor es)
		nIndice = getIndex(objTxt.Name)
		'*** Coge el valor i comprueba que esté en los márgenes
		nValor = ToNumber(objTxt.Text)
		' Only the name case clears this flag, so the name text is never numerically clamped or
		' rewritten.
		bValido = True
		Select Case nIndice
			Case 0
				'*** Nombre del elemento
				If Trim(txtDatos_0.Text).Length <= 0 Then
					' An empty or blank name is refused and the last stored sNombre is restored;
					' otherwise the new text becomes sNombre.
					txtDatos_0.Text = sNombre
				Else
					sNombre = txtDatos_0.Text
				End If
				bValido = False
			Case 1, 2 'TCota_y, TCota_x
				nMax = 1000
				nMin = -1000
			Case 7
				nMax = 90
				nMin = 1
			Case 8
				nMax = 1
				nMin = 0
			Case 9, 10, 11, 14
				nMax = 5000
				nMin = -1000
			Case 13 ' n(Manning)
				nMax = 100000
				nMin = 0.1
			Case 17 'Maniaca
				nMax = 10000000000.0
				nMin = 0.1
			Case 18 'Longitud
				nMax = 1000
				nMin = 0
			Case 19 'Caudal
				nMax = 10000000000.0
				nMin = 0
			Case 21
				nMax = 359
				nMin = 0
		End Select

		If bValido Then
			' Clamps the value into nMin..nMax. For box 7, typing 120 gives fMin(120, 90) = 90,
			' and typing 0 gives fMax(1, 0) = 1.
			nValor = fMax(nMin, fMin(nValor, nMax))
			objTxt.Text = nValor
		End If

		'*** Guardamos el valor en la variable
		Select Case nIndice
			Case 1
				nTXx = nValor
			Case 2
				nTYy = nValor
			Case 7
				' CInt rounds the clamped Single to a whole priority, so 2.5 becomes 2 under
				' banker's rounding.
				nPrior = CInt(nValor)
			Case 8
				aVar(1) = nValor
			Case 9
				aVar(2) = nValor
			Case 10
				aVar(4) = nValor
			Case 11
				aVar(3) = nValor
			Case 13
				aVar(5) = nValor

			Case 14
				aVar(1) = nValor
			Case 17
				aVar(11) = nValor
			Case 18
				aVar(12) = nValor
			Case 19
				aVar(13) = nValor
			Case 21
				nRotacion = CInt(nValor)

		End Select

		' This can only keep or clear the change flag, never set it. It stays True only when
		' bMeMeto is also True.
		bHayCambiosEnEle = bMeMeto And bHayCambiosEnEle

	End Sub

	Private Sub txtVol_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Dim txtBox As TextBox = sender

		' Selecting all the text lets the next keystroke replace the whole value.
		txtBox.SelectionStart = 0
		txtBox.SelectionLength = txtBox.TextLength

	End Sub

	Private Sub txtVol_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
		'*** Gestiona los movimientos entre las cajas de texto
		Dim txtSender As TextBox = sender
		Dim nIndice As Integer
		Dim nPto As Integer
		Dim bEnfoca As Boolean

		nIndice = getIndex(txtSender.Name)
		bEnfoca = False
		nPto = nIndice

		Select Case e.KeyCode
			Case Keys.Enter
				bEnfoca = True
				' Enter moves to the next box but stops at 36, while Down wraps from 36 to 1 and
				' Up wraps from 1 to 36.
				If nPto < 36 Then nPto = nPto + 1
			Case Keys.Down
				bEnfoca = True
				nPto = nPto + 1
				If nPto = 37 Then nPto = 1
			Case Keys.Up
				bEnfoca = True
				nPto = nPto - 1
				If nPto = 0 Then nPto = 36
			Case Keys.PageDown
				bEnfoca = True
				If nIndice <= 24 Then
					' PageDown and PageUp jump a band of 12 boxes, for example from 5 to 17 or
					' from 17 to 5.
					nPto = nPto + 12
				End If
			Case Keys.PageUp
				bEnfoca = True
				If nIndice > 12 Then
					nPto = nPto - 12
				End If
			Case Keys.V
				If e.Control Then
					bEnfoca = True
					' Ctrl+V leaves nPto on the current box, so the pasted text lands there and
					' focus stays on it.
					txtVol(nPto).Text = Clipboard.GetText
					txtSender.SelectionStart = txtSender.TextLength
				End If
			Case Keys.C
				If e.Control Then
					Clipboard.SetText(txtVol(nPto).Text)
				End If

		End Select

		If bEnfoca Then
			'*** Ultimas comprobaciones...
			nPto = fMax(0, fMin(nPto, 36))
			txtVol(nPto).Focus()
		End If

	End Sub

	Private Sub txtVol_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
		e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")
	End Sub

	Private Sub txtVol_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim objTxt As TextBox
		Dim nIndice As Integer
		Dim nValor As Single
		Dim nMin, nMax, nVol As Single

		'*** coge el box que le ha llamado
		objTxt = CType(sender, TextBox)
		'*** Saca el índice (que valor es)
		nIndice = getIndex(objTxt.Name)
		'*** Coge el valor i comprueba que esté en los márgenes
		nVol = ToNumber(objTxt.Text)
		' Humedal and Presa nodes accept -1000 to 10000, and other nodes accept 0 to 100000000, so
		' 20000 on a Presa becomes 10000.
		If _miNodo.TipoNodo = TipoNodos.Humedal Or _miNodo.TipoNodo = TipoNodos.Presa Then
			nMin = -1000
			nMax = 10000
		Else
			nMin = 0
			nMax = 100000000
		End If
		nValor = fMax(nMin, fMin(nVol, nMax))
		objTxt.Text = nValor
		'*** Guardamos el valor en la variable
		If nIndice < 13 Then
			aVolMax(nIndice - 1) = nValor
		ElseIf nIndice < 25 Then
			aVolMin(nIndice - 13) = nValor
		Else
			aVolOtro(nIndice - 25) = nValor
		End If
		bHayCambiosEnEle = bMeMeto And bHayCambiosEnEle

	End Sub

End Class
