Imports System.Runtime.InteropServices

''' <summary>
''' Llamadas a gdi32/user32 para copiar una ventana a un mapa de bits (funVarios.FormToImagen).
''' </summary>
Public Class Win32APICall

    ''' <summary>
    ''' Sequential layout keeps the eleven fields in declared order, matching the Win32 header.
    ''' Win32 reads biSize as the header's size, which is 40 bytes here.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Structure BITMAPINFOHEADER
        Public biSize As Integer
        Public biWidth As Integer
        Public biHeight As Integer
        Public biPlanes As Short
        Public biBitCount As Short
        Public biCompression As Integer
        Public biSizeImage As Integer
        Public biXPelsPerMeter As Integer
        Public biYPelsPerMeter As Integer
        Public biClrUsed As Integer
        Public biClrImportant As Integer
    End Structure

    ''' <summary>
    ''' A DC obtained with GetDC is given back with ReleaseDC for the same window.
    ''' </summary>
    Public Declare Function GetDC Lib "user32" (ByVal hWnd As IntPtr) As IntPtr
    Public Declare Function ReleaseDC Lib "user32" (ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As Integer
    Public Declare Function PrintWindow Lib "user32" (ByVal hWnd As IntPtr, ByVal hdcBlt As IntPtr, ByVal nFlags As Integer) As Boolean
    ''' <summary>
    ''' A memory DC from CreateCompatibleDC is freed with DeleteDC, not ReleaseDC.
    ''' </summary>
    Public Declare Function CreateCompatibleDC Lib "gdi32" (ByVal hDC As IntPtr) As IntPtr
    ''' <summary>
    ''' The header is passed ByRef so gdi32 receives a pointer to it.
    ''' </summary>
    Public Declare Function CreateDIBSection Lib "gdi32" (ByVal hDC As IntPtr, ByRef pbmi As BITMAPINFOHEADER, ByVal iUsage As Integer, ByVal ppvBits As IntPtr, ByVal hSection As IntPtr, ByVal dwOffset As Integer) As IntPtr
    ''' <summary>
    ''' SelectObject returns the object it replaces. Reselecting that object lets the DIB be freed
    ''' with DeleteObject.
    ''' </summary>
    Public Declare Function SelectObject Lib "gdi32" (ByVal hDC As IntPtr, ByVal hObject As IntPtr) As IntPtr
    Public Declare Function PatBlt Lib "gdi32" (ByVal hDC As IntPtr, ByVal nXLeft As Integer, ByVal nYLeft As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal dwRop As Integer) As Boolean
    Public Declare Function DeleteDC Lib "gdi32" (ByVal hDC As IntPtr) As Boolean
    Public Declare Function DeleteObject Lib "gdi32" (ByVal hObject As IntPtr) As Boolean

End Class
