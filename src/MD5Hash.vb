Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Generate MD5 Value. 生成MD5
''' </summary>
''' <remarks></remarks>
Public Class MD5Hash
    ''' <summary>
    ''' Generates MD5 value. 生成MD5值
    ''' </summary>
    Public Shared Function GenerateMD5FromBytes(ByVal stream) As String
        '创建一个新的MD5实例用于生成Byte()型的散列值
        Using md5Hasher = MD5.Create()
            ' stream is untyped, so the Stream or Byte() overload of ComputeHash is chosen at run
            ' time.
            Dim data As Byte() = md5Hasher.ComputeHash(stream)
            Dim sBuilder As New StringBuilder()
            For i As Integer = 0 To data.Length - 1
                'x2参数指示将十六进制转换为字符串每个字节用两个字符表示，如果不够两位在前面补0
                sBuilder.Append(String.Format("{0:X2}", data(i)))
            Next i
            ' The result is 32 upper-case hexadecimal characters.
            Return sBuilder.ToString() ' 返回十六进制字符串MD5值
        End Using
    End Function
End Class
