Imports System.Data
Imports System.Management
Imports System.Security.Cryptography
Imports System.Text
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Module globe
    Public kuandu, gaodu As Integer
    Public fenbianlv As Single
    Public zhiliang As Integer
    Public syb As Boolean
    '加密
    Public sqh As String = ""
    ''' <summary>
    ''' With ratioHeight this sets the 26:32 aspect ratio that CuteZP crops to; only the ratio
    ''' between the two values matters there.
    ''' </summary>
    Public ratioWidth As Integer = 26 '照片宽度
    Public ratioHeight As Integer = 32 '照片高度
    ''' <summary>
    ''' Encrypts with DES using key and IV bytes taken from fixed strings in the Default encoding,
    ''' and returns Base64 text; DES needs exactly 8 bytes for each, and an empty input returns
    ''' empty without encrypting.
    ''' </summary>
    Function ToEncrypt(ByVal PlainStr As String) As String
        If PlainStr.Length = 0 Then Return ""

        Dim DbToEncrypt() As Byte = Encoding.Default.GetBytes(PlainStr)

        Dim CryptoStream As CryptoStream
        Dim DESCryptoServiceProvider As DESCryptoServiceProvider

        Dim MemoryStream As New MemoryStream

        DESCryptoServiceProvider = New DESCryptoServiceProvider

        CryptoStream = New CryptoStream(MemoryStream, DESCryptoServiceProvider.CreateEncryptor(Encoding.Default.GetBytes("YOUR_KEY"), _
       Encoding.Default.GetBytes("YOUR_IV_")), CryptoStreamMode.Write)

        CryptoStream.Write(DbToEncrypt, 0, DbToEncrypt.Length)

        ' Writes the padded final block; without it the last partial block would never reach
        ' MemoryStream.
        CryptoStream.FlushFinalBlock()

        Return Convert.ToBase64String(MemoryStream.ToArray)
    End Function
    ''' <summary>
    ''' Reverses ToEncrypt: the input must be Base64 made with the same key, IV and Default
    ''' encoding, or FromBase64String or FlushFinalBlock throws.
    ''' </summary>
    Function ToDecrypt(ByVal PlainStr As String) As String
        If PlainStr.Length = 0 Then Return ""
        Dim DbToDecrypt As Byte() = Convert.FromBase64String(PlainStr)
        Dim CryptoStream As CryptoStream
        Dim DESCryptoServiceProvider As DESCryptoServiceProvider

        Dim MemoryStream As New MemoryStream

        DESCryptoServiceProvider = New DESCryptoServiceProvider

        CryptoStream = New CryptoStream(MemoryStream, DESCryptoServiceProvider.CreateDecryptor(Encoding.Default.GetBytes("YOUR_KEY"), _
       Encoding.Default.GetBytes("YOUR_IV_")), CryptoStreamMode.Write)

        CryptoStream.Write(DbToDecrypt, 0, DbToDecrypt.Length)

        CryptoStream.FlushFinalBlock()

        Return Encoding.Default.GetString(MemoryStream.ToArray)
    End Function
    ''' <summary>
    ''' Builds a machine identifier from the last processor's ProcessorId followed by the last disk
    ''' drive's signature in decimal; e.g. X1 and 1234 give X11234.
    ''' </summary>
    Function GetDiskSerial() As String
        Dim strDiskSerial As String
        Dim uint32_DiskSerial As UInteger

        '获取硬盘序列号码
        Dim mos As Management.ManagementObjectSearcher = New Management.ManagementObjectSearcher("SELECT * FROM Win32_DiskDrive")

        For Each mo As Management.ManagementObject In mos.Get()

            uint32_DiskSerial = CType(mo("signature"), UInteger)
        Next

        Dim mos_cpu As Management.ManagementObjectSearcher = New Management.ManagementObjectSearcher("SELECT * FROM Win32_Processor")

        strDiskSerial = ""
        For Each mo_cpu As Management.ManagementObject In mos_cpu.Get()

            strDiskSerial = mo_cpu("ProcessorId")
        Next

        Return strDiskSerial & uint32_DiskSerial.ToString


    End Function
    ''' <summary>
    ''' Crops the largest centered region with the ratioWidth:ratioHeight shape; it works on a copy
    ''' and disposes that copy after Clone, so pic itself is left unchanged.
    ''' </summary>
    Function CuteZP(ByVal pic As Image) As Image
        Dim startImage As Bitmap = New Bitmap(pic, pic.Width, pic.Height)

        Dim width0, height0, width1, height1 As Integer
        width0 = startImage.Width '整个图片宽度

        height0 = startImage.Height '整个图片高度

        height1 = height0
        ' Example: 1000x800 gives width1 650 and a 650x800 crop at x 175; 400x800 is too narrow,
        ' so width1 becomes 400 and height1 492, placed at y 154.
        width1 = height0 * (ratioWidth / ratioHeight)
        If width1 > width0 Then '图片比例更窄时按宽度裁剪高度
            width1 = width0
            height1 = width0 * (ratioHeight / ratioWidth)
        End If
        '裁剪后图片的矩形
        Dim recCut As Rectangle = New Rectangle((width0 - width1) / 2, (height0 - height1) / 2, width1, height1)

        '裁剪

        Dim PixFormat As Drawing.Imaging.PixelFormat = startImage.PixelFormat
        Dim cutImage As Bitmap = startImage.Clone(recCut, PixFormat)
        startImage.Dispose()
        Return cutImage
    End Function
    ''' <summary>
    ''' 生成缩略图
    ''' </summary>
    ''' <param name="MaxPic">大图</param>
    ''' <param name="Quality">缩略图质量</param>
    ''' <returns>缩略图</returns>
    ''' <remarks></remarks>
    Function GetMinPicQuality(ByVal MaxPic As Image, ByVal Quality As Integer) As Image
        ' Round-trips the image through a JPEG file at the requested quality, so the returned copy
        ' carries the compression loss; the last encoder with MIME type image/jpeg is the one
        ' used.
        Dim eps As ImageCodecInfo() = Imaging.ImageCodecInfo.GetImageEncoders()
        Dim iE As ImageCodecInfo
        Dim jpegEncoder As ImageCodecInfo = Nothing
        Dim eParams As EncoderParameters = New EncoderParameters()
        For Each iE In eps
            If iE.MimeType = "image/jpeg" Then
                jpegEncoder = iE
            End If
        Next
        eParams.Param(0) = New EncoderParameter(Imaging.Encoder.Quality, CLng(Quality))
        ' Writes ls.jpg in the current directory and overwrites it on every call.
        MaxPic.Save(Path.Combine(Environment.CurrentDirectory, "ls" & ".jpg"), jpegEncoder, eParams)
        Dim dIn As New FileStream(Path.Combine(Environment.CurrentDirectory, "ls" & ".jpg"), IO.FileMode.Open, IO.FileAccess.Read)
        Dim MinPic As Image
        Using ls As Image = Image.FromStream(dIn)
            MinPic = New Bitmap(ls) '流关闭后仍可使用的拷贝
        End Using

        dIn.Close()
        Return MinPic
    End Function
    ''' <summary>
    ''' Scales both sides by bfl, e.g. 800x600 with 0.5 gives 400x300; the Single products are
    ''' rounded to Integer sizes.
    ''' </summary>
    Function SmallPic(ByVal oldPic As Image, ByVal bfl As Single) As Image
        Dim objNewPic As Bitmap
        Try
            objNewPic = New Bitmap(oldPic, oldPic.Width * bfl, oldPic.Height * bfl)
            Return objNewPic
        Catch ex As Exception
            Throw ex
        Finally
            objNewPic = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Stretches img1 to exactly width by height with high-quality interpolation into a 24-bit RGB
    ''' bitmap marked as fbl dpi on both axes, so any alpha channel is dropped.
    ''' </summary>
    Function ChangePicResolution(ByVal img1 As Image, ByVal width As Integer, ByVal height As Integer, ByVal fbl As Single) As Image
        Dim bmp As New Bitmap(width, height, PixelFormat.Format24bppRgb)
        bmp.SetResolution(fbl, fbl)
        Using g = Graphics.FromImage(bmp)
            g.InterpolationMode = InterpolationMode.High
            g.DrawImage(img1, New Rectangle(0, 0, bmp.Width, bmp.Height), 0, 0, img1.Width, img1.Height, GraphicsUnit.Pixel)
            g.Dispose()
            Return bmp
        End Using
    End Function
    ''' <summary>
    ''' libgdiplus保存JPEG时不写分辨率(JFIF头的单位为0)，此时补写为每英寸dpi点
    ''' </summary>
    Sub SetJpegDpi(ByVal file As String, ByVal dpi As Single)
        ' Edits the JFIF APP0 header in place: bytes 6-9 hold JFIF and byte 13 holds the density
        ' unit, where 0 means no unit.
        Using fs As New FileStream(file, FileMode.Open, FileAccess.ReadWrite)
            Dim head(13) As Byte
            fs.Read(head, 0, head.Length)
            If Encoding.ASCII.GetString(head, 6, 4) = "JFIF" AndAlso head(13) = 0 Then
                Dim d As Integer = CInt(dpi)
                fs.Position = 13
                ' Writes unit 1 (dots per inch), then the X and Y densities as big-endian 16-bit
                ' values; e.g. 300 dpi gives the bytes 1, 1, 44, 1, 44.
                fs.Write(New Byte() {1, CByte(d >> 8), CByte(d And 255), CByte(d >> 8), CByte(d And 255)}, 0, 5)
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Draws txt in red 20-point Arial starting at a quarter of the width and half the height,
    ''' changes img itself and returns that same object; GDI+ cannot create a Graphics for images
    ''' with indexed pixels.
    ''' </summary>
    Function WriteText(ByVal img As Image, ByVal txt As String) As Image
        Dim g As Graphics
        g = Graphics.FromImage(img)
        Using f As New Font("Arial", 20)
            g.DrawString(txt, f, Brushes.Red, CSng(img.Width / 4), CSng(img.Height / 2))
        End Using
        g.Dispose()

        Return img
    End Function
    ''' <summary>
    ''' Starts Pro, a program or a document, with no arguments and returns True once it has started;
    ''' on Unix a Win32Exception triggers a retry through xdg-open, and any other failure returns
    ''' False.
    ''' </summary>
    Public Function Run(ByVal Pro As String) As Boolean
        Try
            Dim myProcess As New Process

            'Pro为运行的文件名，可添加目录
            myProcess.StartInfo.FileName = Pro

            myProcess.StartInfo.Arguments = ""
            myProcess.Start()
            Return True

        Catch ex As System.ComponentModel.Win32Exception When Environment.OSVersion.Platform = PlatformID.Unix
            Try
                Process.Start("xdg-open", """" & Pro & """")  ''Mono 6.6 起文档不再交给 xdg-open
                Return True
            Catch
            End Try
        Catch ex As Exception

        End Try

    End Function
End Module
