''' <summary>
''' A Windows Forms dialog that lets the user pick one aquifer from a table of aquifers. The table
''' comes either from the caller or from a query on the ACUI_UTM table of a database file. The rows
''' fill the combo box in query order, and choosing an entry copies that row's code, name, two UTM
''' corner points and coordinate text into fields that the read-only properties expose. On load the
''' combo is filled, and if the constructor was given a positive id and a non-empty name, that entry
''' is selected again. Both buttons set DialogResult and hide the form rather than close it, so the
''' caller can still read the properties and Instance can reuse the form while it is not disposed.
''' </summary>
Public Class frmAcuiferos

    Private Shared ChildInstance As frmAcuiferos = Nothing
    ''' <summary>
    ''' Set from column 0 of the chosen row, which is the same value that ideAcu receives.
    ''' </summary>
    Private codigoAcu As Int32      ' última elección de acuíferos (íinica)
    ''' <summary>
    ''' Set from column 1; CodigoBDA pads it to three digits, so 7 becomes "007".
    ''' </summary>
    Private C_ACU As Int32 = 0
    Private nomAcu As String        ' nombre de acuífero
    Private ideAcu As Int32         ' ide de acuífero
    ''' <summary>
    ''' The corner coordinates come from columns 3 to 6 and pass through CInt, so they hold whole
    ''' numbers even though they are stored as Single.
    ''' </summary>
    Private x1 As Single
    Private x3 As Single
    Private y1 As Single
    Private y3 As Single
    ''' <summary>
    ''' Holds column 7 (X_Y) of the chosen row unchanged.
    ''' </summary>
    Private sRistraXY As String  ' almacén temporal de lista de coordenadas
    Private W_ACU As DataTable   ' tabla de acuíferos

    Public ReadOnly Property CodigoAcuifero As Int32
        Get
            Return codigoAcu
        End Get
    End Property

    Public ReadOnly Property CodigoBDA As String
        Get
            Return C_ACU.ToString.PadLeft(3, "0")
        End Get
    End Property

    Public ReadOnly Property IDAcuifero As Int32
        Get
            Return ideAcu
        End Get
    End Property

    Public ReadOnly Property NombreAcuifero As String
        Get
            Return nomAcu
        End Get
    End Property

    Public ReadOnly Property X1_UTM As Single
        Get
            Return x1
        End Get
    End Property

    Public ReadOnly Property Y1_UTM As Single
        Get
            Return y1
        End Get
    End Property

    Public ReadOnly Property X3_UTM As Single
        Get
            Return x3
        End Get
    End Property

    Public ReadOnly Property Y3_UTM As Single
        Get
            Return y3
        End Get
    End Property

    Public ReadOnly Property RistraXY() As String
        Get
            Return sRistraXY
        End Get
    End Property

    ''' <summary>
    ''' Loads nothing here; the id and name are kept only so that Load can select the matching entry
    ''' afterwards.
    ''' </summary>
    Public Sub New(ByVal _IDE As Int32, ByVal _Nombre As String, ByVal TablaAcuiferos As DataTable)
        InitializeComponent()
        ideAcu = _IDE
        nomAcu = _Nombre
        W_ACU = TablaAcuiferos
    End Sub

    ''' <summary>
    ''' ideAcu stays 0 on this path, so Load leaves the first item selected.
    ''' </summary>
    Public Sub New(ByVal eseArchivo As funGene.clsArchivo)
        InitializeComponent()
        cargaTabla(eseArchivo)
    End Sub

    ' ************************************************************************
    Public Sub cargaCombos()
        ComboBox_1.Items.Clear()
        If Not W_ACU Is Nothing Then
            ' Item i of the combo matches row i of W_ACU, which lets SelectedIndexChanged index
            ' the table with SelectedIndex.
            For i As Int32 = 0 To W_ACU.Rows.Count - 1
                ComboBox_1.Items.Add(
                    New funGene.funDeclara.vTipoDuplo(W_ACU.Rows(i).Item(0), W_ACU.Rows(i).Item(2)))
            Next
        End If
        If ComboBox_1.Items.Count > 0 Then
            ' Setting the index raises SelectedIndexChanged, which fills every field from the
            ' first row.
            ComboBox_1.SelectedIndex = 0
        End If

    End Sub
    ' ************************************************************************

    Private Function cargaTabla(ByVal oArchivoMDT As funGene.clsArchivo) As Boolean
        ' Cleared first so that an empty path or a failed query returns False.
        W_ACU = Nothing
        With oArchivoMDT
            If .NombreCompleto <> "" Then
                Dim SQL As String
                Dim qFrom As String
                Dim qCampos As String
                qCampos = "[IDE],[C_ACU],[NOM_ACU],[X1_UTM],[Y1_UTM],[X3_UTM],[Y3_UTM],[X_Y],[COLOR]"
                qFrom = "ACUI_UTM"
                ' Sorting by name sets the order of the entries in the combo.
                SQL = "SELECT " & qCampos & " FROM " & qFrom & " ORDER BY [NOM_ACU];"
                W_ACU = funGene.funADO.SacaTabla(SQL, .NombreCompleto, 0, "")
            End If
        End With
        Return Not W_ACU Is Nothing
    End Function

    Public Shared Function Instance(ByVal _IDE As Int32, ByVal _Nombre As String, ByVal TablaAcuiferos As DataTable) As frmAcuiferos
        ' A form that is reused keeps its earlier id, name and table, and the new arguments are
        ' ignored.
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmAcuiferos(_IDE, _Nombre, TablaAcuiferos)
        End If
        ChildInstance.BringToFront()
        Return ChildInstance
    End Function

    Private Sub selecCombo(ByVal nIde As Int32, ByVal sAcui As String)
        Dim ocAcui As New funGene.funDeclara.vTipoDuplo(nIde, sAcui)
        Try
            ' Whether this finds an entry depends on how vTipoDuplo compares with the items
            ' already in the list.
            ComboBox_1.SelectedItem = ocAcui
        Catch e As Exception
            ComboBox_1.SelectedIndex = -1
        End Try
    End Sub

    Private Sub BAceptar_0_Click(sender As Object, e As EventArgs) Handles BAceptar_0.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub BAceptar_1_Click(sender As Object, e As EventArgs) Handles BAceptar_1.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub ComboBox_1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox_1.SelectedIndexChanged
        Try
            ' If any column read fails, the selection is reset to -1, and the fields assigned
            ' before the failure keep their new values.
            codigoAcu = W_ACU.Rows(ComboBox_1.SelectedIndex).Item(0)
            C_ACU = W_ACU.Rows(ComboBox_1.SelectedIndex).Item(1)
            nomAcu = W_ACU.Rows(ComboBox_1.SelectedIndex).Item(2)
            x1 = CInt(W_ACU.Rows(ComboBox_1.SelectedIndex).Item(3))
            y1 = CInt(W_ACU.Rows(ComboBox_1.SelectedIndex).Item(4))
            x3 = CInt(W_ACU.Rows(ComboBox_1.SelectedIndex).Item(5))
            y3 = CInt(W_ACU.Rows(ComboBox_1.SelectedIndex).Item(6))
            sRistraXY = W_ACU.Rows(ComboBox_1.SelectedIndex).Item(7)
            ideAcu = W_ACU.Rows(ComboBox_1.SelectedIndex).Item(0)
        Catch ex As Exception
            ComboBox_1.SelectedIndex = -1
        End Try
        ' OK is enabled only while a row has been read successfully.
        BAceptar_1.Enabled = (ComboBox_1.SelectedIndex >= 0)
    End Sub

    Private Sub frmAcuiferos_Load(sender As Object, e As EventArgs) Handles Me.Load
        BAceptar_1.Enabled = False
        If Not W_ACU Is Nothing Then
            ' cargaCombos selects the first item, which overwrites ideAcu and nomAcu.
            Dim nIde As Int32 = ideAcu, sNom As String = nomAcu
            cargaCombos()
            If nIde > 0 And sNom <> "" Then
                selecCombo(nIde, sNom)
            End If
        End If
    End Sub

End Class
