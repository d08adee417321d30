' Keeps one set of printer settings shared by the whole program and lets the user edit it in the
' standard print dialog. PrinterSetup uses either the settings a caller passes or the shared ones,
' and on OK stores the result in both.
Option Strict On
Option Explicit On

Imports System
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic
Imports funDeclara

Public Class clsSetupImpresion

   Private Shared miPrinterSettings As New Printing.PrinterSettings
   Public Shared Property PrinterSettings() As Printing.PrinterSettings
      Get
         PrinterSettings = miPrinterSettings
      End Get
      Set(ByVal value As Printing.PrinterSettings)
         miPrinterSettings = value
      End Set
   End Property

   ''' <summary>
   ''' Returns True only when the user confirms the dialog; cancelling or an error returns False.
   ''' Errors show a message starting with APLI_GENE_AVISO35.
   ''' </summary>
   Public Shared Function PrinterSetup(Optional ByRef stp As Printing.PrinterSettings = Nothing) As Boolean
      Try
         ' Create a new instance of the Print Dialog Box.
         Dim printDlg As New PrintDialog()

         If PrinterSettings Is Nothing Then
            PrinterSettings = New Drawing.Printing.PrinterSettings
         End If
         If stp Is Nothing Then
            stp = PrinterSettings
         End If
         With printDlg
            .AllowPrintToFile = True
            .AllowSelection = False
            .AllowSomePages = True
            .PrintToFile = False
            .ShowHelp = True
            .ShowNetwork = True

            .PrinterSettings = stp

         End With
         Dim rslt As DialogResult = printDlg.ShowDialog
         ' The ByRef argument is updated too, so a caller passing its own settings gets the chosen
         ' ones back.
         If rslt = DialogResult.OK Then
            stp = printDlg.PrinterSettings
            PrinterSettings = stp
            Return True
         End If
      Catch eEXC As Exception
         MessageBox.Show(APLI_GENE_AVISO35 & " - " & eEXC.Message)
      End Try
      Return False
   End Function

End Class
