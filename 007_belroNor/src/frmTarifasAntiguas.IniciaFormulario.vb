' Fills the tariff screen from the arrays held in funDeclara, and prints the form as a picture.
' iniFormu chooses one of two layouts from the version number it receives. From 320 upward each
' array index matches the control number, so loops fill the panels by building control names.
' Below 320 the stored order differs, so each control is set by hand and six Baja controls per
' group are forced to zero. Both paths cover the access, contract and total groups, each with
' Baja, Alta and Reactiva values plus a free-text box, and they show whatever the arrays hold at
' call time. OnPrintPage draws the form's image on the printed page.
Partial Public Class frmTarifasAntiguas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the saved tariff values into the text boxes, and nVersion decides how array positions
    ''' map to controls. Each touched control is overwritten, not merged, so calling it again
    ''' reloads the fields from the arrays' current contents.
    ''' </summary>
    Public Sub iniFormu(ByVal nVersion As Integer)
        ' A version of 0 leaves every control unchanged. Any other value, negatives included,
        ' reaches one of the two branches below.
        If nVersion = 0 Then
            Exit Sub
        End If

        ' Si la versión es mayor o igual a 320 no es necesario hacer cambios en los campos de datos pues el funcionamiento es igual que en la 2_3_2_0
        If nVersion >= 320 Then
            ' Esto carga los datos guardados en cada fichero de texto en su correspondiente control de texto
            Me.txtDatos_0.Text = funGene.funCadenas.CambiaComita2(funDeclara.aTextoAuxi(0))

            ' tarifas acceso de potencia
            '------------------------------------------------   Tarifas Acceso Baja/Alta  ----------------------------------------------------
            Dim sControl As String
            ' Serves both as the suffix of the control name and, once the group base (111, 211 or
            ' 311) is subtracted, as the array index.
            Dim nControlador As Integer
            ' Controls are found by name through tabcontrol2, then the tab page, then the panel.
            ' The string indexer returns Nothing for an unknown name, so renaming any of these in
            ' the designer makes the next .Controls or .Text access throw at run time, not at
            ' compile time.
            With Me.Controls("tabcontrol2").Controls("tabpage3").Controls
                ' sControl is reused for both panels, so it must be reset before each loop to
                ' build the right prefix.
                sControl = "txtTarifaBaja_"
                ' 111 to 128 covers 18 controls, so indices 0 to 17 are read; for example,
                ' txtTarifaBaja_119 receives TarAccesoBaja(8). The array needs at least 18 entries
                ' or the loop fails partway.
                For nControlador = 111 To 128
                    ' The value is assigned to Text directly, without CSng or sFormato, so it
                    ' appears as stored rather than formatted like the Reactiva fields.
                    .Item("Panel_11").Controls(sControl & nControlador.ToString).Text = funDeclara.TarAccesoBaja(nControlador - 111)
                Next
                sControl = "txtTarifaAlta_"
                For nControlador = 111 To 128
                    ' The same 18-slot pattern applies to Alta in Panel_12: TarAccesoAlta(k) goes
                    ' to txtTarifaAlta_(111+k).
                    .Item("Panel_12").Controls(sControl & nControlador.ToString).Text = funDeclara.TarAccesoAlta(nControlador - 111)
                Next
            End With
            '------------------------------------------------   Tarifa Acceso Reactiva  --------------------------------------
            Me.txtReactiva_111.Text = Format(CSng(funDeclara.TarAccesoReactiva(0)), Me.sFormato)
            ' The Reactiva slots, like the line above, go through CSng before Format. Each entry
            ' must convert to Single; a non-numeric one raises an exception and leaves the later
            ' controls unfilled.
            Me.txtReactiva_112.Text = Format(CSng(funDeclara.TarAccesoReactiva(1)), Me.sFormato)
            Me.txtReactiva_113.Text = Format(CSng(funDeclara.TarAccesoReactiva(2)), Me.sFormato)
            Me.txtReactiva_114.Text = Format(CSng(funDeclara.TarAccesoReactiva(3)), Me.sFormato)
            ' aTextoAuxi(3) is shown without the CambiaComita2 conversion that txtDatos_0 gets;
            ' entries 1 and 2 are not read by this method.
            Me.txtDatos_1.Text = funDeclara.aTextoAuxi(3)

            ' tarifas a contrato
            '------------------------------------------------   Tarifas a Contrato Baja/Alta  --------------------------------------
            With Me.Controls("tabcontrol2").Controls("tabpage4").Controls
                sControl = "txtTarifaBaja_"
                ' The contract group uses base 211 on tabpage4, in Panel_21 and Panel_22, so
                ' txtTarifaBaja_211 gets TarContratoBaja(0) and txtTarifaBaja_228 gets index 17.
                For nControlador = 211 To 228
                    .Item("Panel_21").Controls(sControl & nControlador.ToString).Text = funDeclara.TarContratoBaja(nControlador - 211)
                Next
                sControl = "txtTarifaAlta_"
                For nControlador = 211 To 228
                    ' Like the access loop, this writes the raw value without formatting.
                    .Item("Panel_22").Controls(sControl & nControlador.ToString).Text = funDeclara.TarContratoAlta(nControlador - 211)
                Next
            End With
            '------------------------------------------------   Tarifa a Contrato Reactiva  --------------------------------------
            Me.txtReactiva_211.Text = Format(CSng(funDeclara.TarContratoReactiva(0)), Me.sFormato)
            Me.txtReactiva_212.Text = Format(CSng(funDeclara.TarContratoReactiva(1)), Me.sFormato)
            Me.txtReactiva_213.Text = Format(CSng(funDeclara.TarContratoReactiva(2)), Me.sFormato)
            Me.txtReactiva_214.Text = Format(CSng(funDeclara.TarContratoReactiva(3)), Me.sFormato)
            ' The contract free text comes from aTextoAuxi(4), again without CambiaComita2.
            Me.txtDatos_2.Text = funDeclara.aTextoAuxi(4)

            ' tarifas totales
            '------------------------------------------------   Tarifas Totales Baja/Alta  --------------------------------------
            With Me.Controls("tabcontrol2").Controls("tabpage5").Controls
                sControl = "txtTarifaBaja_"
                ' The total group uses base 311 on tabpage5, in Panel_31 and Panel_32; for
                ' example, txtTarifaAlta_320 gets TarTotalAlta(9).
                For nControlador = 311 To 328
                    .Item("Panel_31").Controls(sControl & nControlador.ToString).Text = funDeclara.TarTotalBaja(nControlador - 311)
                Next
                sControl = "txtTarifaAlta_"
                For nControlador = 311 To 328
                    .Item("Panel_32").Controls(sControl & nControlador.ToString).Text = funDeclara.TarTotalAlta(nControlador - 311)
                Next
            End With
            '------------------------------------------------   Tarifa Total Reactiva  --------------------------------------
            Me.txtReactiva_311.Text = Format(CSng(funDeclara.TarTotalReactiva(0)), Me.sFormato)
            Me.txtReactiva_312.Text = Format(CSng(funDeclara.TarTotalReactiva(1)), Me.sFormato)
            Me.txtReactiva_313.Text = Format(CSng(funDeclara.TarTotalReactiva(2)), Me.sFormato)
            Me.txtReactiva_314.Text = Format(CSng(funDeclara.TarTotalReactiva(3)), Me.sFormato)
            ' This ends the 320-and-above branch; aTextoAuxi(5) fills the totals' free text.
            Me.txtDatos_3.Text = funDeclara.aTextoAuxi(5)
        Else

            ' Esto carga los datos guardados en cada fichero de texto en su correspondiente control de texto
            Me.txtDatos_0.Text = funGene.funCadenas.CambiaComita2(funDeclara.aTextoAuxi(0))

            ' tarifas acceso de potencia
            '------------------------------------------------   Tarifas Acceso Baja/Alta  ----------------------------------------------------
            Me.txtTarifaBaja_111.Text = Format(CSng(funDeclara.TarAccesoBaja(0)), Me.sFormato)
            ' Below 320 the Baja array holds only 12 values, and from the line above their order
            ' does not follow the control numbers. Indices 0 to 11 go to 111, 112, 113, 121, 114,
            ' 122, 119, 125, 127, 120, 126 and 128.
            Me.txtTarifaBaja_112.Text = Format(CSng(funDeclara.TarAccesoBaja(1)), Me.sFormato)
            Me.txtTarifaBaja_113.Text = Format(CSng(funDeclara.TarAccesoBaja(2)), Me.sFormato)
            Me.txtTarifaBaja_121.Text = Format(CSng(funDeclara.TarAccesoBaja(3)), Me.sFormato)
            Me.txtTarifaBaja_114.Text = Format(CSng(funDeclara.TarAccesoBaja(4)), Me.sFormato)
            Me.txtTarifaBaja_122.Text = Format(CSng(funDeclara.TarAccesoBaja(5)), Me.sFormato)
            ' Six Baja controls (115 to 118, 123 and 124) have no source value in this layout.
            ' They get the literal "0" rather than a value formatted with sFormato.
            Me.txtTarifaBaja_115.Text = "0"
            Me.txtTarifaBaja_116.Text = "0"
            Me.txtTarifaBaja_117.Text = "0"
            Me.txtTarifaBaja_123.Text = "0"
            Me.txtTarifaBaja_118.Text = "0"
            Me.txtTarifaBaja_124.Text = "0"
            ' Index 6 resumes here, so the stored sequence skips the six zeroed controls entirely.
            Me.txtTarifaBaja_119.Text = Format(CSng(funDeclara.TarAccesoBaja(6)), Me.sFormato)
            Me.txtTarifaBaja_125.Text = Format(CSng(funDeclara.TarAccesoBaja(7)), Me.sFormato)
            Me.txtTarifaBaja_127.Text = Format(CSng(funDeclara.TarAccesoBaja(8)), Me.sFormato)
            Me.txtTarifaBaja_120.Text = Format(CSng(funDeclara.TarAccesoBaja(9)), Me.sFormato)
            Me.txtTarifaBaja_126.Text = Format(CSng(funDeclara.TarAccesoBaja(10)), Me.sFormato)
            Me.txtTarifaBaja_128.Text = Format(CSng(funDeclara.TarAccesoBaja(11)), Me.sFormato)

            ' Alta keeps 18 values but stores them column by column. Indices 0-2 go to
            ' 111/115/119, 3-5 to 112/116/120, 6-8 to 113/117/121, 9-11 to 123/125/127, and 12-17
            ' to 114, 118, 122, 124, 126 and 128. So TarAccesoAlta(3) lands in txtTarifaAlta_112
            ' here, but in txtTarifaAlta_114 from version 320 on.
            Me.txtTarifaAlta_111.Text = Format(CSng(funDeclara.TarAccesoAlta(0)), Me.sFormato)
            Me.txtTarifaAlta_115.Text = Format(CSng(funDeclara.TarAccesoAlta(1)), Me.sFormato)
            Me.txtTarifaAlta_119.Text = Format(CSng(funDeclara.TarAccesoAlta(2)), Me.sFormato)
            Me.txtTarifaAlta_112.Text = Format(CSng(funDeclara.TarAccesoAlta(3)), Me.sFormato)
            Me.txtTarifaAlta_116.Text = Format(CSng(funDeclara.TarAccesoAlta(4)), Me.sFormato)
            Me.txtTarifaAlta_120.Text = Format(CSng(funDeclara.TarAccesoAlta(5)), Me.sFormato)
            Me.txtTarifaAlta_113.Text = Format(CSng(funDeclara.TarAccesoAlta(6)), Me.sFormato)
            Me.txtTarifaAlta_117.Text = Format(CSng(funDeclara.TarAccesoAlta(7)), Me.sFormato)
            Me.txtTarifaAlta_121.Text = Format(CSng(funDeclara.TarAccesoAlta(8)), Me.sFormato)
            Me.txtTarifaAlta_123.Text = Format(CSng(funDeclara.TarAccesoAlta(9)), Me.sFormato)
            Me.txtTarifaAlta_125.Text = Format(CSng(funDeclara.TarAccesoAlta(10)), Me.sFormato)
            Me.txtTarifaAlta_127.Text = Format(CSng(funDeclara.TarAccesoAlta(11)), Me.sFormato)
            Me.txtTarifaAlta_114.Text = Format(CSng(funDeclara.TarAccesoAlta(12)), Me.sFormato)
            Me.txtTarifaAlta_118.Text = Format(CSng(funDeclara.TarAccesoAlta(13)), Me.sFormato)
            Me.txtTarifaAlta_122.Text = Format(CSng(funDeclara.TarAccesoAlta(14)), Me.sFormato)
            Me.txtTarifaAlta_124.Text = Format(CSng(funDeclara.TarAccesoAlta(15)), Me.sFormato)
            Me.txtTarifaAlta_126.Text = Format(CSng(funDeclara.TarAccesoAlta(16)), Me.sFormato)
            Me.txtTarifaAlta_128.Text = Format(CSng(funDeclara.TarAccesoAlta(17)), Me.sFormato)

            '------------------------------------------------   Tarifa Acceso Reactiva  --------------------------------------
            Me.txtReactiva_111.Text = Format(CSng(funDeclara.TarAccesoReactiva(0)), Me.sFormato)
            ' Reactiva mapping and formatting are identical in both branches.
            Me.txtReactiva_112.Text = Format(CSng(funDeclara.TarAccesoReactiva(1)), Me.sFormato)
            Me.txtReactiva_113.Text = Format(CSng(funDeclara.TarAccesoReactiva(2)), Me.sFormato)
            Me.txtReactiva_114.Text = Format(CSng(funDeclara.TarAccesoReactiva(3)), Me.sFormato)
            ' This uses the same free-text source as the 320 branch; only the Baja and Alta
            ' mappings differ between branches.
            Me.txtDatos_1.Text = funDeclara.aTextoAuxi(3)

            ' tarifas a contrato
            '----------------------------------------------------------------------------------------------------------------------
            Me.txtTarifaBaja_211.Text = Format(CSng(funDeclara.TarContratoBaja(0)), Me.sFormato)
            Me.txtTarifaBaja_212.Text = Format(CSng(funDeclara.TarContratoBaja(1)), Me.sFormato)
            Me.txtTarifaBaja_213.Text = Format(CSng(funDeclara.TarContratoBaja(2)), Me.sFormato)
            Me.txtTarifaBaja_221.Text = Format(CSng(funDeclara.TarContratoBaja(3)), Me.sFormato)
            Me.txtTarifaBaja_214.Text = Format(CSng(funDeclara.TarContratoBaja(4)), Me.sFormato)
            Me.txtTarifaBaja_222.Text = Format(CSng(funDeclara.TarContratoBaja(5)), Me.sFormato)
            ' These are zeroed in the same six positions as in the access group.
            Me.txtTarifaBaja_215.Text = "0"
            Me.txtTarifaBaja_216.Text = "0"
            Me.txtTarifaBaja_217.Text = "0"
            Me.txtTarifaBaja_223.Text = "0"
            Me.txtTarifaBaja_218.Text = "0"
            Me.txtTarifaBaja_224.Text = "0"
            Me.txtTarifaBaja_219.Text = Format(CSng(funDeclara.TarContratoBaja(6)), Me.sFormato)
            Me.txtTarifaBaja_225.Text = Format(CSng(funDeclara.TarContratoBaja(7)), Me.sFormato)
            Me.txtTarifaBaja_227.Text = Format(CSng(funDeclara.TarContratoBaja(8)), Me.sFormato)
            Me.txtTarifaBaja_220.Text = Format(CSng(funDeclara.TarContratoBaja(9)), Me.sFormato)
            Me.txtTarifaBaja_226.Text = Format(CSng(funDeclara.TarContratoBaja(10)), Me.sFormato)
            Me.txtTarifaBaja_228.Text = Format(CSng(funDeclara.TarContratoBaja(11)), Me.sFormato)

            ' Alta repeats the column-by-column order; for example, TarContratoAlta(9) fills
            ' txtTarifaAlta_223.
            Me.txtTarifaAlta_211.Text = Format(CSng(funDeclara.TarContratoAlta(0)), Me.sFormato)
            Me.txtTarifaAlta_215.Text = Format(CSng(funDeclara.TarContratoAlta(1)), Me.sFormato)
            Me.txtTarifaAlta_219.Text = Format(CSng(funDeclara.TarContratoAlta(2)), Me.sFormato)
            Me.txtTarifaAlta_212.Text = Format(CSng(funDeclara.TarContratoAlta(3)), Me.sFormato)
            Me.txtTarifaAlta_216.Text = Format(CSng(funDeclara.TarContratoAlta(4)), Me.sFormato)
            Me.txtTarifaAlta_220.Text = Format(CSng(funDeclara.TarContratoAlta(5)), Me.sFormato)
            Me.txtTarifaAlta_213.Text = Format(CSng(funDeclara.TarContratoAlta(6)), Me.sFormato)
            Me.txtTarifaAlta_217.Text = Format(CSng(funDeclara.TarContratoAlta(7)), Me.sFormato)
            Me.txtTarifaAlta_221.Text = Format(CSng(funDeclara.TarContratoAlta(8)), Me.sFormato)
            Me.txtTarifaAlta_223.Text = Format(CSng(funDeclara.TarContratoAlta(9)), Me.sFormato)
            Me.txtTarifaAlta_225.Text = Format(CSng(funDeclara.TarContratoAlta(10)), Me.sFormato)
            Me.txtTarifaAlta_227.Text = Format(CSng(funDeclara.TarContratoAlta(11)), Me.sFormato)
            Me.txtTarifaAlta_214.Text = Format(CSng(funDeclara.TarContratoAlta(12)), Me.sFormato)
            Me.txtTarifaAlta_218.Text = Format(CSng(funDeclara.TarContratoAlta(13)), Me.sFormato)
            Me.txtTarifaAlta_222.Text = Format(CSng(funDeclara.TarContratoAlta(14)), Me.sFormato)
            Me.txtTarifaAlta_224.Text = Format(CSng(funDeclara.TarContratoAlta(15)), Me.sFormato)
            Me.txtTarifaAlta_226.Text = Format(CSng(funDeclara.TarContratoAlta(16)), Me.sFormato)
            Me.txtTarifaAlta_228.Text = Format(CSng(funDeclara.TarContratoAlta(17)), Me.sFormato)

            '------------------------------------------------   Tarifa a Contrato Reactiva  --------------------------------------
            Me.txtReactiva_211.Text = Format(CSng(funDeclara.TarContratoReactiva(0)), Me.sFormato)
            Me.txtReactiva_212.Text = Format(CSng(funDeclara.TarContratoReactiva(1)), Me.sFormato)
            Me.txtReactiva_213.Text = Format(CSng(funDeclara.TarContratoReactiva(2)), Me.sFormato)
            Me.txtReactiva_214.Text = Format(CSng(funDeclara.TarContratoReactiva(3)), Me.sFormato)
            ' The contract free text comes from aTextoAuxi(4), as in the other branch.
            Me.txtDatos_2.Text = funDeclara.aTextoAuxi(4)

            ' tarifas totales
            '------------------------------------------------   Tarifas Totales Baja/Alta  ----------------------------------------------------
            Me.txtTarifaBaja_311.Text = Format(CSng(funDeclara.TarTotalBaja(0)), Me.sFormato)
            ' Totals repeat the same mapping with base 311; for example, TarTotalBaja(3) fills
            ' txtTarifaBaja_321.
            Me.txtTarifaBaja_312.Text = Format(CSng(funDeclara.TarTotalBaja(1)), Me.sFormato)
            Me.txtTarifaBaja_313.Text = Format(CSng(funDeclara.TarTotalBaja(2)), Me.sFormato)
            Me.txtTarifaBaja_321.Text = Format(CSng(funDeclara.TarTotalBaja(3)), Me.sFormato)
            Me.txtTarifaBaja_314.Text = Format(CSng(funDeclara.TarTotalBaja(4)), Me.sFormato)
            Me.txtTarifaBaja_322.Text = Format(CSng(funDeclara.TarTotalBaja(5)), Me.sFormato)
            ' The same six unmapped Baja positions are zeroed for the totals.
            Me.txtTarifaBaja_315.Text = "0"
            Me.txtTarifaBaja_316.Text = "0"
            Me.txtTarifaBaja_317.Text = "0"
            Me.txtTarifaBaja_323.Text = "0"
            Me.txtTarifaBaja_318.Text = "0"
            Me.txtTarifaBaja_324.Text = "0"
            Me.txtTarifaBaja_319.Text = Format(CSng(funDeclara.TarTotalBaja(6)), Me.sFormato)
            Me.txtTarifaBaja_325.Text = Format(CSng(funDeclara.TarTotalBaja(7)), Me.sFormato)
            Me.txtTarifaBaja_327.Text = Format(CSng(funDeclara.TarTotalBaja(8)), Me.sFormato)
            Me.txtTarifaBaja_320.Text = Format(CSng(funDeclara.TarTotalBaja(9)), Me.sFormato)
            Me.txtTarifaBaja_326.Text = Format(CSng(funDeclara.TarTotalBaja(10)), Me.sFormato)
            Me.txtTarifaBaja_328.Text = Format(CSng(funDeclara.TarTotalBaja(11)), Me.sFormato)

            ' For example, TarTotalAlta(12) ends up in txtTarifaAlta_314, not in
            ' txtTarifaAlta_323.
            Me.txtTarifaAlta_311.Text = Format(CSng(funDeclara.TarTotalAlta(0)), Me.sFormato)
            Me.txtTarifaAlta_315.Text = Format(CSng(funDeclara.TarTotalAlta(1)), Me.sFormato)
            Me.txtTarifaAlta_319.Text = Format(CSng(funDeclara.TarTotalAlta(2)), Me.sFormato)
            Me.txtTarifaAlta_312.Text = Format(CSng(funDeclara.TarTotalAlta(3)), Me.sFormato)
            Me.txtTarifaAlta_316.Text = Format(CSng(funDeclara.TarTotalAlta(4)), Me.sFormato)
            Me.txtTarifaAlta_320.Text = Format(CSng(funDeclara.TarTotalAlta(5)), Me.sFormato)
            Me.txtTarifaAlta_313.Text = Format(CSng(funDeclara.TarTotalAlta(6)), Me.sFormato)
            Me.txtTarifaAlta_317.Text = Format(CSng(funDeclara.TarTotalAlta(7)), Me.sFormato)
            Me.txtTarifaAlta_321.Text = Format(CSng(funDeclara.TarTotalAlta(8)), Me.sFormato)
            Me.txtTarifaAlta_323.Text = Format(CSng(funDeclara.TarTotalAlta(9)), Me.sFormato)
            Me.txtTarifaAlta_325.Text = Format(CSng(funDeclara.TarTotalAlta(10)), Me.sFormato)
            Me.txtTarifaAlta_327.Text = Format(CSng(funDeclara.TarTotalAlta(11)), Me.sFormato)
            Me.txtTarifaAlta_314.Text = Format(CSng(funDeclara.TarTotalAlta(12)), Me.sFormato)
            Me.txtTarifaAlta_318.Text = Format(CSng(funDeclara.TarTotalAlta(13)), Me.sFormato)
            Me.txtTarifaAlta_322.Text = Format(CSng(funDeclara.TarTotalAlta(14)), Me.sFormato)
            Me.txtTarifaAlta_324.Text = Format(CSng(funDeclara.TarTotalAlta(15)), Me.sFormato)
            Me.txtTarifaAlta_326.Text = Format(CSng(funDeclara.TarTotalAlta(16)), Me.sFormato)
            Me.txtTarifaAlta_328.Text = Format(CSng(funDeclara.TarTotalAlta(17)), Me.sFormato)

            ' reactiva total
            '------------------------------------------------------------------------------------------------------------------------------
            Me.txtReactiva_311.Text = Format(CSng(funDeclara.TarTotalReactiva(0)), Me.sFormato)
            Me.txtReactiva_312.Text = Format(CSng(funDeclara.TarTotalReactiva(1)), Me.sFormato)
            Me.txtReactiva_313.Text = Format(CSng(funDeclara.TarTotalReactiva(2)), Me.sFormato)
            Me.txtReactiva_314.Text = Format(CSng(funDeclara.TarTotalReactiva(3)), Me.sFormato)
            ' As in the other branch, aTextoAuxi(5) fills the totals' free text; after this,
            ' nothing else in the method depends on nVersion.
            Me.txtDatos_3.Text = funDeclara.aTextoAuxi(5)

        End If
    End Sub

    ''' <summary>
    ''' This has the shape of a PrintPage handler and prints a picture of the whole form rather than
    ''' its data.
    ''' </summary>
    Private Sub OnPrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        ' The image that braraZo.funVarios.FormToImagen returns for this form is drawn with its
        ' top-left corner at 0,0 of the page graphics. HasMorePages stays False, so the print job
        ' ends after this one page.
        e.Graphics.DrawImage(braraZo.funVarios.FormToImagen(Me), 0, 0)
    End Sub
End Class
