' Stand-in for MessagingToolkit.QRCode's QRCodeEncoder, with only what FormLogin calls. The
' encoding itself is done by the QRCoder package.
Imports QRCoder

Namespace MessagingToolkit.QRCode.Codec

    Public Class QRCodeEncoder

        Public Enum ENCODE_MODE
            [BYTE]
        End Enum

        Public Enum ERROR_CORRECTION
            L
            M
            Q
            H
        End Enum

        Public Property QRCodeEncodeMode As ENCODE_MODE = ENCODE_MODE.BYTE
        Public Property QRCodeErrorCorrect As ERROR_CORRECTION = ERROR_CORRECTION.M

        ''' <summary>
        ''' Encodes the content in byte mode (as UTF-8 when that encoding is given), with the error
        ''' correction level that was set, and draws it with four pixels a module.
        ''' </summary>
        Public Function Encode(content As String, encoding As System.Text.Encoding) As System.Drawing.Bitmap
            Dim level = CType([Enum].Parse(GetType(QRCodeGenerator.ECCLevel), QRCodeErrorCorrect.ToString()), QRCodeGenerator.ECCLevel)
            Using generator As New QRCodeGenerator(), data As QRCodeData = generator.CreateQrCode(content, level, encoding.CodePage = 65001)
                Return New QRCoder.QRCode(data).GetGraphic(4)
            End Using
        End Function
    End Class
End Namespace
