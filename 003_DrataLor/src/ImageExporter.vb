' Saves a GDI device-independent bitmap, passed as a header pointer and a pixel-data pointer, to
' an image file the user chooses. SaveImageWithDialog shows a save dialog, then GetEncoderClsid
' picks a GDI+ encoder from the cached encoder list by the chosen file's extension. With that
' encoder it builds a native GDI+ bitmap from the two pointers, writes it to disk and disposes it.
' It returns False on cancel, on an extension no encoder claims, or on any nonzero GDI+ status.
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports System.IO

Friend NotInheritable Class ImageExporter

#Region "---===  DECLARACIONES API  ===---"
    <DllImport("gdiplus.dll", ExactSpelling:=True)>
    Friend Shared Function GdipCreateBitmapFromGdiDib(ByVal gdiDibInfo As IntPtr, ByVal gdiDibPixelData As IntPtr, ByRef bitmap As IntPtr) As Integer
    End Function

    <DllImport("gdiplus.dll", ExactSpelling:=True, CharSet:=CharSet.Unicode)>
    Friend Shared Function GdipSaveImageToFile(ByVal Image As IntPtr, ByVal Filename As String, <[In]()> ByRef clsidEncoder As Guid, ByVal encoderParams As IntPtr) As Integer
    End Function

    <DllImport("gdiplus.dll", ExactSpelling:=True)>
    Friend Shared Function GdipDisposeImage(ByVal Image As IntPtr) As Integer
    End Function
#End Region

#Region "---===  VARIABLES PRIVADAS  ===---"
    ''' <summary>
    ''' Encoder list is read once, when the class is first used, and is shared by every later call.
    ''' </summary>
    Private Shared mEncoders As ImageCodecInfo() = ImageCodecInfo.GetImageEncoders()
#End Region

#Region "---===  GENERADOR DE CAPTURAS  ===---"
    '''<summary>
    '''Obtiene el codificador correspondiente a la extensión del fichero
    '''</summary>
    Private Shared Function GetEncoderClsid(ByVal filename As String, ByRef imgguid As Guid) As Boolean

        imgguid = Guid.Empty

        Dim enc As String = Path.GetExtension(filename)

        If enc Is Nothing Then Return False

        ' The extension is upper-cased because IndexOf below compares case-sensitively against
        ' each encoder's extension list.
        enc = ResourceStringDecoder.GetString(1884948828) + enc.ToUpper()

        For Each encoder As ImageCodecInfo In mEncoders
            ' The first encoder whose extension list contains the built string wins, and its Clsid
            ' is handed back.
            If encoder.FilenameExtension.IndexOf(enc) >= 0 Then
                imgguid = encoder.Clsid
                Return True
            End If
        Next encoder
        Return False

    End Function

    ''' <summary>
    ''' Encargado de generar un SnapShot
    ''' </summary>
    Public Shared Function SaveImageWithDialog(strNombre As String, pInfo As IntPtr, pDados As IntPtr) As Boolean
        Dim imgguid As Guid

        Using SFD As New SaveFileDialog()
        With SFD
            .FileName = strNombre
            .Title = ResourceStringDecoder.GetString(1884948772)
            .Filter = ResourceStringDecoder.GetString(1884948796)
            .FilterIndex = 1
        End With

        If SFD.ShowDialog() <> DialogResult.OK Then
            Return False
        End If

        'Es probable que se cambie el formato, por lo que volvemos a verificar la instrucción del Filtro...
        If Not GetEncoderClsid(SFD.FileName, imgguid) Then
            MessageBox.Show(ResourceStringDecoder.GetString(1884948110) & Path.GetExtension(SFD.FileName), ResourceStringDecoder.GetString(1884948090), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        Dim pImagen As IntPtr = IntPtr.Zero
        Dim bReturn As Boolean

        ' A status of 0 means success, and a non-null handle is also required before saving; the
        ' caller keeps ownership of pInfo and pDados.
        bReturn = GdipCreateBitmapFromGdiDib(pInfo, pDados, pImagen) = 0 AndAlso pImagen <> IntPtr.Zero

        If bReturn Then
            'Guarda la imagen en el archivo

            Dim retValue As Integer = GdipSaveImageToFile(pImagen, SFD.FileName, imgguid, IntPtr.Zero)
            ' The native bitmap is disposed before the save status is checked, so the handle is
            ' released whether or not the save worked.
            GdipDisposeImage(pImagen)

            bReturn = retValue = 0
        End If

        Return bReturn
        End Using
    End Function
#End Region

End Class
