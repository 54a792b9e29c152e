' Resizes images into thumbnails shown in a PictureBox, returned to the caller, or saved as JPEG,
' and grabs a screenshot through the clipboard. Img_Show and Img_Scale share one sizing rule: a
' percentage overrides given sizes, a missing side follows the aspect ratio, and any result larger
' than the source falls back to the original size. Results narrower than 80 pixels show only the
' central part of the source, and an optional gray caption is drawn near the top-left corner.
' SaveAndScaleImg works on Img_Scale's output, and getDesktop reads its result through
' ClipboardImage.
Option Strict Off
Option Explicit On
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Module Img_Processor

    ''' <summary>
    ''' Shows a resized copy of either a file or imgIn in OutPicture; a non-empty Filename wins over
    ''' imgIn.
    ''' </summary>
    Public Sub Img_Show(ByVal OutPicture As PictureBox, ByVal Filename As String, ByVal imgIn As Image, ByVal thCaption As String, ByVal thPercent As Integer, ByVal Quality As Long)
        Dim bm As Bitmap
        Dim fs As FileStream
        Dim gr As Graphics
        Dim imagem As Image
        Dim i, j, w, h As Integer
        Dim wDif, hDif As Single
        Dim Imagefile As FileInfo
        Dim strFont As Font
        Dim brush As SolidBrush

        imagem = Nothing
        fs = Nothing

        If Filename <> "" Then
            Imagefile = New FileInfo(Filename)
            ' The stream stays open until drawing ends, because an image read with
            ' Image.FromStream needs its stream for its whole lifetime.
            fs = Imagefile.OpenRead()
            Try
                imagem = Image.FromStream(fs)
            Catch
                fs.Close()
                Throw
            End Try
        Else
            If imgIn IsNot Nothing Then
                imagem = imgIn
            End If
        End If

        ' Clears the box first, so a missing image leaves it empty.
        OutPicture.Image = imagem
        If imagem Is Nothing Then
            Exit Sub
        End If

        h = imagem.Height
        w = imagem.Width

        ' With no percentage the thumbnail takes the box width, and the height follows below; for
        ' an 800x600 image in a 400-wide box, i = CInt(600 * 400 / 800) = 300.
        j = OutPicture.Width ' Set Default Width same as container Width 

        i = 0

        If thPercent > 0 Then
            ' A percentage scales both sides, e.g. 25 on 800x600 gives 200x150.
            j = w * thPercent / 100
            i = h * thPercent / 100
        End If

        If (i > 0) And j = 0 Then
            j = CInt(w * (i / h))
        End If

        If i = 0 And j > 0 Then
            i = CInt(h * (j / w))
        End If

        If i = 0 And j = 0 Then
            i = h
            j = w
        End If

        ' Never upscales: a box wider than the image gives the original size.
        If (i > h) Or (j > w) Then
            i = h
            j = w
        End If

        wDif = i / h
        hDif = j / w

        bm = New Bitmap(j, i, PixelFormat.Format24bppRgb)
        gr = Graphics.FromImage(bm)

        ' Narrow thumbnails draw only the central 60% of the source, cutting 20% from each edge; a
        ' 1000x500 source uses the rectangle (200, 100, 600, 300).
        If j < 80 Then

            Dim cropp As Object = 0.2

            gr.DrawImage(imagem, _
                 New Rectangle(0, 0, j, i), _
                 New Rectangle(cropp * w, _
                               cropp * h, _
                               w - (2 * cropp * w), _
                               h - (2 * cropp * h)), _
              GraphicsUnit.Pixel)

        Else

            gr.DrawImage(imagem, 0, 0, j, i) ' resized

        End If

        If thCaption <> "" Then

            strFont = New Font("Tahoma", 8, FontStyle.Bold)
            brush = New SolidBrush(Color.Gray)
            gr.DrawString(thCaption, strFont, brush, 0, 0)
            strFont.Dispose()
            brush.Dispose()

        End If


        gr.Dispose()
        OutPicture.Image = bm
        ' Only a file-loaded image is disposed here; an image passed in stays with the caller.
        If fs IsNot Nothing Then
            imagem.Dispose()
            fs.Close()
        End If

    End Sub


    ''' <summary>
    ''' Returns a new 24bpp bitmap that the caller must dispose, or Nothing for a null input.
    ''' </summary>
    Public Function Img_Scale(ByVal img As Image, ByVal thCaption As String, ByVal thWidth As Integer, ByVal thHeight As Integer, ByVal thPercent As Integer) As Image
        Dim bm As Bitmap
        Dim gr As Graphics
        Dim wDif, hDif As Single
        Dim strFont As Font
        Dim brush As SolidBrush
        Dim imagem As Image = Nothing

        If img Is Nothing Then

            Return Nothing

        End If


        Dim h As Integer = img.Height
        Dim w As Integer = img.Width

        ' A positive percentage replaces both thWidth and thHeight.
        If thPercent > 0 Then
            thWidth = w * thPercent / 100
            thHeight = h * thPercent / 100

        End If


        ' Fills a zero side from the other one, keeping the aspect ratio; both zero means the
        ' original size.
        If (thHeight > 0) And thWidth = 0 Then
            thWidth = CInt(w * (thHeight / h))
        End If

        If thHeight = 0 And thWidth > 0 Then
            thHeight = CInt(h * (thWidth / w))
        End If

        If thHeight = 0 And thWidth = 0 Then
            thHeight = h
            thWidth = w
        End If

        If (thHeight > h) Or (thWidth > w) Then
            thHeight = h
            thWidth = w
        End If

        wDif = thHeight / h
        hDif = thWidth / w

        bm = New Bitmap(thWidth, thHeight, PixelFormat.Format24bppRgb)
        gr = Graphics.FromImage(bm)


        If thWidth < 80 Then

            Dim cropp As Object = 0.2

            gr.DrawImage(img, _
                        New Rectangle(0, 0, thWidth, thHeight), _
                        New Rectangle(cropp * w, _
                                      cropp * h, _
                                      w - (2 * cropp * w), _
                                      h - (2 * cropp * h)), _
                        GraphicsUnit.Pixel)

        Else
            gr.DrawImage(img, 0, 0, thWidth, thHeight) ' resized
        End If

        If thCaption <> "" Then

            strFont = New Font("Tahoma", 8, FontStyle.Bold)
            brush = New SolidBrush(Color.Gray)
            gr.DrawString(thCaption, strFont, brush, 10, 10)
            strFont.Dispose()
            brush.Dispose()

        End If


        gr.Dispose()
        Img_Scale = bm

    End Function

    Public Sub SaveAndScaleImg(ByVal FileName As String, ByVal img As Image, ByVal thCaption As String, ByVal thWidth As Integer, ByVal thHeight As Integer, ByVal thPercent As Integer, ByVal Quality As Long)
        Dim gr As Graphics
        Dim bm As Bitmap
        Dim imgEncParams As EncoderParameters
        Dim imgEncParam As EncoderParameter
        Dim imgCodecs() As ImageCodecInfo
        Dim imgCodecInfo As ImageCodecInfo
        Dim myCodec As Integer = -1

        If img Is Nothing Then
            Exit Sub
        End If

        ' img now refers to the scaled copy, so disposing it at the end leaves the caller's image
        ' alone.
        img = Img_Scale(img, thCaption, thWidth, thHeight, thPercent)

        bm = New Bitmap(img.Width, img.Height, PixelFormat.Format24bppRgb)

        gr = Graphics.FromImage(bm)

        gr.DrawImage(img, 0, 0, img.Width, img.Height) ' resized

        ' Save image

        imgEncParams = New EncoderParameters

        ' Quality sets the JPEG compression level, usually on a 0 to 100 scale.
        imgEncParam = New EncoderParameter(System.Drawing.Imaging.Encoder.Quality, Quality)

        imgEncParams.Param(0) = imgEncParam

        imgCodecs = ImageCodecInfo.GetImageEncoders()

        ' Forces jpeg output
        For thCodec As Integer = 0 To imgCodecs.Length - 1
            ' Picks the first encoder described as JPEG, so output is JPEG whatever the file
            ' extension.
            If imgCodecs(thCodec).FormatDescription.Equals("JPEG") Then
                myCodec = thCodec
                Exit For
            End If
        Next thCodec

        imgCodecInfo = imgCodecs(myCodec)

        If myCodec > -1 Then
            bm.Save(FileName, imgCodecInfo, imgEncParams)
        End If

        gr.Dispose()
        img.Dispose()
        bm.Dispose()


    End Sub

    ''' <summary>
    ''' Sends Ctrl+PrintScreen and waits for it to be handled, then reads whatever image the
    ''' clipboard holds.
    ''' </summary>
    Function getDesktop() As Image
    
        SendKeys.SendWait("^{PRTSC}") ' send the PrntScrn key
                                      ' Fetch the image from the clipboard (assuming an image is there!)
        Return ClipboardImage()

    End Function


    ''' <summary>
    ''' Returns Nothing when the clipboard holds no image.
    ''' </summary>
    Function ClipboardImage() As Image

        Dim imgFromClipBoard As Image = Nothing
        Dim bhaveimage As Boolean = Clipboard.ContainsImage()

        If bhaveimage Then
            imgFromClipBoard = Clipboard.GetImage()
        End If

        Return imgFromClipBoard

    End Function

  
End Module
