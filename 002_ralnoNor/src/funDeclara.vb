' Keeps program-wide state that other modules share: one database connection object, several
' string settings, a code/name pair type and two selection colours. Before database work, a caller
' can use the connection check, which reuses the shared connection when it is live and otherwise
' asks the user through a connection dialog.
Imports System
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.Drawing
Imports System.Reflection
Imports System.Math
Imports funGene.MatDgt
Imports funGene.fun
Imports braraZo
Imports braraZo.braraZo
Imports funGene.funADO
Imports funGene.funCadena
Imports brimeTec.funCapas
Imports brimeTec.funFicheros
Imports brimeTec.funTablas
Imports brimeTec.brimeTec
Imports brimeTec.funParamCapas
Imports funTrasero.funTrasero
Imports funHidro.funHidro
Imports funGene.funFechas
Imports funGDI
Imports Microsoft.Win32

Imports brimeTec
Imports funGene

Public Module funDeclara
    Public miConexionBD As New clsConexBD
    Public dirMDT25 As String

    Public sMDTInfo As String
    Public sMDE25 As String
    Public sMDTUE As String, sMDTPER As String, sMDTUSO As String
    Public sMDTOR As String, sMDTPND As String

    Public Structure codigoConNombre
        Public codigo As String
        Public nombre As String
    End Structure

    Friend oColorSelSi As Color = Color.FromArgb(221, 236, 254),
        oColorSelNo As Color = SystemColors.Window

    Public Function controlConexionBD() As Boolean
        Dim bConectado As Boolean = False, oForm As frmProConexBD

        ' A Nothing object and one whose HayConexion is False are both treated as not connected,
        ' so either case opens the dialog.
        bConectado = If(miConexionBD IsNot Nothing AndAlso miConexionBD.HayConexion, 1, 0)

        If Not bConectado Then
            oForm = New frmProConexBD(miConexionBD, False, "es-ES", False)
            bConectado = oForm.ShowDialog() = Windows.Forms.DialogResult.OK
            ' Only an OK result replaces the shared object, so every later caller uses the
            ' dialog's connection; on cancel the old object is kept and False is returned.
            If bConectado Then
                miConexionBD = oForm.Conexion
            End If
            oForm.Close()
            oForm.Dispose()
        End If

        Return bConectado
    End Function
End Module
