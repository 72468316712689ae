' Turns bitmaps into stdole.IPictureDisp objects through OLE calls. A bitmap resource from a
' native module goes through LoadBitmap and then OleCreatePictureIndirect with a PICTDESC. An
' embedded manifest resource is read as an Image, saved as a BMP temporary file and loaded with
' OleLoadPictureFile. A file name goes straight to OleLoadPictureFile. The DLL and Image entry
' points return Nothing when given no handle or no image, while the embedded resource path throws
' when the resource cannot be opened.
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Reflection
Imports stdole
''' <summary>
''' Allows the function GetTransparentIPictureDispFromDLLResource() to return an stdole.IPictureDisp object (VB6 style) instead of a System.Drawing.Image object
''' </summary>
Friend Class TransparentPicture

    Private Declare Function LoadBitmap Lib "user32.dll" Alias "LoadBitmapA" (ByVal hInstance As Integer, ByVal iBitmapIndex As Integer) As Integer
    Private Declare Unicode Sub OleLoadPictureFile Lib "oleaut32.dll" (ByVal varFileName As Object, <MarshalAs(UnmanagedType.IDispatch)> ByRef lpIPictureDisp As Object)
    Private Declare Function OleCreatePictureIndirect Lib "olepro32.dll" (ByRef pPictDesc As PICTDESC, ByRef riid As System.Guid, ByVal fOwn As Integer, <MarshalAs(UnmanagedType.IDispatch)> ByRef ppvObj As Object) As Integer

    Private Structure PICTDESC
        Friend SizeOfStruct As Integer
        Friend PicType As Integer
        Friend Hbitmap As IntPtr
        Friend Hpal As IntPtr
        Friend Padding As Integer

        Friend Sub New(ByVal hBmp As IntPtr)
            ' The size comes from Marshal.SizeOf of this structure, so it matches the marshalled
            ' layout including Padding.
            SizeOfStruct = Runtime.InteropServices.Marshal.SizeOf(Me.GetType)
            PicType = 1 ' Always 1 (vbBitmap constant value)
            Hbitmap = hBmp
            Hpal = IntPtr.Zero
            Padding = 0
        End Sub
    End Structure

    Public Shared Function GetTransparentIPictureDispFromDLLResource(ByVal iDLLHandle As Integer, _
                                                                     ByVal iResourceIndex As Integer) As stdole.IPictureDisp
        Dim iBitmapHandle As Integer = 0
        Dim TransparentPicDisp As stdole.IPictureDisp = Nothing

        If iDLLHandle <> 0 Then
            ' Both the module handle and the loaded bitmap handle are checked for 0, and either
            ' being 0 returns Nothing.
            iBitmapHandle = LoadBitmap(iDLLHandle, iResourceIndex)
            If iBitmapHandle <> 0 Then
                ' The Integer handle is widened into an IntPtr for the PICTDESC.
                Dim iTempIntPtr As New IntPtr(iBitmapHandle)
                TransparentPicDisp = GetTransparentIPictureDispFromBitmapHandle(iTempIntPtr)
            End If
        End If

        Return TransparentPicDisp
    End Function
    Public Shared Function GetTransparentIPictureDispFromEmbeddedResource(ByVal sResourceFullName As String) As stdole.IPictureDisp
        Dim TransparentPicDisp As stdole.IPictureDisp = Nothing
        Dim Assem As Assembly = Nothing
        Dim ResStream As Stream = Nothing
        Dim ImageFromResFile As Image = Nothing

        Assem = System.Reflection.Assembly.GetExecutingAssembly()
        Try
            ' Failures while opening the stream are ignored, so both a failed lookup and a missing
            ' resource reach the ApplicationException below; the name must be the full manifest
            ' resource name.
            ResStream = Assem.GetManifestResourceStream(sResourceFullName)
        Catch
        End Try
        If ResStream IsNot Nothing Then
            ImageFromResFile = System.Drawing.Image.FromStream(ResStream)
        Else
            Throw New ApplicationException("Failed to load embedded resource " & sResourceFullName & _
                ". Ensure you have changed in the Properties window the Build Action for the bitmap file from Content to Embedded Resource.")
        End If
        Try
            TransparentPicDisp = GetTransparentIPictureDispFromImage(ImageFromResFile)
        Finally
            ImageFromResFile.Dispose()
            ResStream.Dispose()
        End Try

        Return TransparentPicDisp
    End Function

    Public Shared Function GetTransparentIPictureDispFromFile(ByVal sFileName As String) As stdole.IPictureDisp
        Dim oIPictureDispReturn As Object = Nothing
        Dim TransparentPicDisp As stdole.IPictureDisp = Nothing

        ' The file name is passed as an Object, so it is marshalled as a VARIANT, and the loaded
        ' picture comes back through the ByRef argument.
        OleLoadPictureFile(sFileName, oIPictureDispReturn)
        TransparentPicDisp = CType(oIPictureDispReturn, stdole.IPictureDisp)

        Return TransparentPicDisp
    End Function
    '
    ' Call this function to get an IPictureDisp object from
    ' an input Image object, then set that as a Form.Icon or Picturebox.picture to bind to that object.
    '
    Public Shared Function GetTransparentIPictureDispFromImage(ByVal objImage As Image) As stdole.IPictureDisp
        Dim sFileName As String = String.Empty
        Dim TransparentPicDisp As stdole.IPictureDisp = Nothing

        If objImage IsNot Nothing Then
            ' GetTempFileName creates an empty file that Save overwrites with BMP data; the file
            ' is deleted after loading, including after the managed fallback.
            sFileName = System.IO.Path.GetTempFileName
            objImage.Save(sFileName, ImageFormat.Bmp)
            Try
                TransparentPicDisp = GetTransparentIPictureDispFromFile(sFileName)
            Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
                ' Without Windows' oleaut32 (e.g. under Mono) the picture is made in managed code.
                TransparentPicDisp = OLECvt.Convert(objImage)
            End Try
            File.Delete(sFileName)
        End If

        Return TransparentPicDisp
    End Function
    Public Shared Function GetTransparentIPictureDispFromBitmapHandle(ByVal hIntPtr As IntPtr) As stdole.IPictureDisp
        Dim oIPictureDispReturn As Object = Nothing
        ' The GUID string is parsed into the interface ID passed as riid.
        Const IPICTURE_GUID As String = "00020400-0000-0000-C000-000000000046"
        Dim oGuid As New System.Guid(IPICTURE_GUID)
        Dim ReturnValue As Integer = 0

        Dim pPictDesc As New PICTDESC(hIntPtr)
        ' An fOwn value of 1 gives the picture object ownership of the bitmap handle, so the
        ' handle is released together with the picture.
        ReturnValue = OleCreatePictureIndirect(pPictDesc, oGuid, 1, oIPictureDispReturn)
        Return CType(oIPictureDispReturn, IPictureDisp)
    End Function

    Private Shared Function RemapImageTransparentColorToGreenColor _
        (ByVal objInputImage As Image, _
         ByVal iTransparentPixelXCoord As Integer, _
         ByVal iTransparentPixelYCoord As Integer) As Image
        Dim objGraphics As Graphics = Nothing
        Dim objColorMap As ColorMap = Nothing
        Dim arrColorMap(0) As ColorMap

        Dim objImageAttribs As ImageAttributes = Nothing
        Dim objTransparentPixelColor As Color
        Dim objGreenPixelColor As Color
        Dim iWidth As Integer = 0
        Dim iHeight As Integer = 0
        Dim objInputImageBitmap As Bitmap = Nothing
        Dim objOutputImageBitmap As Bitmap = Nothing

        objInputImageBitmap = New Bitmap(objInputImage)
        objTransparentPixelColor = objInputImageBitmap.GetPixel(iTransparentPixelXCoord, iTransparentPixelYCoord)
        objGreenPixelColor = Color.FromArgb(255, 0, 254, 0)

        iWidth = objInputImage.Width
        iHeight = objInputImage.Height

        objOutputImageBitmap = New Bitmap(iWidth, iHeight, PixelFormat.Format24bppRgb)
        objGraphics = Graphics.FromImage(objOutputImageBitmap)

        objColorMap = New ColorMap
        objColorMap.OldColor = objTransparentPixelColor
        objColorMap.NewColor = objGreenPixelColor

        arrColorMap(0) = objColorMap

        objImageAttribs = New ImageAttributes()
        objImageAttribs.SetRemapTable(arrColorMap, ColorAdjustType.Bitmap)

        Dim rect As New Rectangle(0, 0, iWidth, iHeight)

        'draw the original image onto the new image
        'using the image attributes to specify
        'which color to remap
        objGraphics.DrawImage(objInputImage, rect, 0, 0, iWidth, iHeight, GraphicsUnit.Pixel, objImageAttribs)

        objGraphics.Dispose()
        objInputImageBitmap.Dispose()

        Return objOutputImageBitmap

    End Function

End Class
