' Computes a 32-bit check value over a byte array using one of two coefficient sets, chosen by 1
' or 2. ConstructVerificationCode walks the data four bytes at a time and forms a weighted sum for
' each group. It folds each sum into a running value by XOR. After each arithmetic step it calls
' No2Byte to split a number into bytes, which keeps only the low 32 bits. No2Byte writes into the
' caller's array, and with the 16-byte buffer used here the bytes stay least-significant first.
Namespace Renriren.Device
    Public Class VerifyCodeConfig
        Public Sub New()

        End Sub

        ''' <summary>
        ''' 校验码的生成方法
        ''' </summary>
        ''' <param name="HostOrImodule">1为主机,2为iModule</param>
        ''' <param name="DataByteArray">被运算数据</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function ConstructVerificationCode(ByVal HostOrImodule As Integer, ByVal DataByteArray() As Byte) As UInteger
            ' 校验系数如下：
            ' 主机：HostCoef0...HostCoef4
            ' iModule：ImodCoef0...ImodCoef4
            Dim HostCoef0 As Decimal = 1563136095
            Dim HostCoef1 As Decimal = 17424400
            Dim HostCoef2 As Decimal = 372279702
            Dim HostCoef3 As Decimal = 711524859
            Dim HostCoef4 As Decimal = 2065867862
            Dim ImodCoef0 As Decimal = 311956037
            Dim ImodCoef1 As Decimal = 271114258
            Dim ImodCoef2 As Decimal = 623939478
            Dim ImodCoef3 As Decimal = 862921211
            Dim ImodCoef4 As Decimal = 2332603538
            ' If HostOrImodule is neither 1 nor 2, these stay zero, so the seed and every group
            ' sum are zero and the result is 0.
            Dim Coef0, Coef1, Coef2, Coef3, Coef4 As Decimal
            Dim DataLeng, DataByteArrayLeng As Long
            Dim Sum, Sum1 As Decimal
            Dim Sum_byte(15) As Byte
            Dim p As Integer
            Dim i1 As String
            Dim j As Integer
            Dim i0, ByteToHext As String
            Dim Y_byte(3) As Byte

            Try
                If HostOrImodule = 1 Then '主机
                    Coef0 = HostCoef0
                    Coef1 = HostCoef1
                    Coef2 = HostCoef2
                    Coef3 = HostCoef3
                    Coef4 = HostCoef4
                ElseIf HostOrImodule = 2 Then 'iModule
                    Coef0 = ImodCoef0
                    Coef1 = ImodCoef1
                    Coef2 = ImodCoef2
                    Coef3 = ImodCoef3
                    Coef4 = ImodCoef4
                End If

                ' The running value starts at Coef0. For an empty array the loop is skipped and
                ' Coef0 itself is returned, because each coefficient is below 2^32.
                Sum = Coef0
                DataLeng = UBound(DataByteArray) + 1

                ' Each pass covers four bytes starting at DataByteArrayLeng, weighted out of
                ' order: offset 1 by Coef1, offset 3 by Coef2, offset 2 by Coef3 and offset 0 by
                ' Coef4.
                For DataByteArrayLeng = 0 To DataLeng - 1 Step 4  ' i = 0;i < dataLeng;i += 4
                    ' An offset past the end is replaced by the group's start index. Example for
                    ' {1,2}: offset 1 gives (2+1)*2 = 6 times Coef1, offsets 3 and 2 give Coef2*0
                    ' and Coef3*0, and offset 0 gives (1+4)*4 = 20 times Coef4.
                    If (DataByteArrayLeng + 1) < DataLeng Then
                        Sum1 = Coef1 * ((DataByteArray(DataByteArrayLeng + 1) + 1) * 2)
                    Else
                        Sum1 = Coef1 * (DataByteArrayLeng)
                    End If

                    If (DataByteArrayLeng + 3) < DataLeng Then
                        Sum1 += Coef2 * (DataByteArray(DataByteArrayLeng + 3) + 2)
                    Else
                        Sum1 += Coef2 * DataByteArrayLeng
                    End If

                    If (DataByteArrayLeng + 2) < DataLeng Then
                        Sum1 += Coef3 * ((DataByteArray(DataByteArrayLeng + 2) + 3) * 16)
                    Else
                        Sum1 += Coef3 * DataByteArrayLeng
                    End If

                    ' Offset 0 always exists because the loop index stays below DataLeng.
                    Sum1 += Coef4 * ((DataByteArray(DataByteArrayLeng) + 4) * 4)

                    ' Rebuilding bytes 0 to 3 of the little-endian split leaves Sum1 modulo 2^32,
                    ' so 4294967301 becomes 5.
                    No2Byte(Sum1, Sum_byte)
                    Sum1 = 0
                    For p = LBound(Sum_byte) To 3
                        Sum1 += Sum_byte(p) * (256 ^ p)
                    Next

                    ' Writes the same 32 bits as eight hex digits, most significant byte first,
                    ' with the &h prefix so Val parses them as hexadecimal; for example, 5 gives
                    ' &h00000005.
                    i0 = ""
                    For j = LBound(Sum_byte) To 3
                        ByteToHext = Hex(Sum_byte(j))
                        If Len(ByteToHext) < 2 Then
                            ByteToHext = "0" + ByteToHext
                        End If

                        i0 = ByteToHext + i0

                    Next
                    i0 = "&h" + i0

                    ' Cuts the running value to 32 bits in the same way and renders it as i1 for
                    ' the XOR below.
                    No2Byte(Sum, Sum_byte)
                    Sum = 0
                    For p = LBound(Sum_byte) To 3
                        Sum += Sum_byte(p) * (256 ^ p)
                    Next

                    i1 = ""
                    For j = LBound(Sum_byte) To 3
                        ByteToHext = Hex(Sum_byte(j))
                        If Len(ByteToHext) < 2 Then
                            ByteToHext = "0" + ByteToHext
                        End If

                        i1 = ByteToHext + i1

                    Next
                    i1 = "&h" + i1

                    Sum = (Val(i0) Xor Val(i1))

                    ' Truncating again brings the XOR result into the range 0 to 2^32-1 whatever
                    ' its sign, because No2Byte's floor division yields two's-complement low bytes
                    ' for negative input.
                    No2Byte(Sum, Sum_byte)
                    Sum = 0

                    For p = LBound(Sum_byte) To 3
                        Sum += Sum_byte(p) * (256 ^ p)
                    Next

                    i1 = ""
                    For j = LBound(Sum_byte) To 3
                        ByteToHext = Hex(Sum_byte(j))
                        If Len(ByteToHext) < 2 Then
                            ByteToHext = "0" + ByteToHext
                        End If

                        i1 = ByteToHext + i1

                    Next

                    i1 = "&h" + i1

                Next

                ' Applies a final reduction so the CUInt in Finally receives a value within
                ' UInteger range.
                No2Byte(Sum, Sum_byte)
                Sum = 0
                For p = LBound(Sum_byte) To 3
                    Sum += Sum_byte(p) * (256 ^ p)
                Next

                i1 = ""
                For j = LBound(Sum_byte) To 3
                    ByteToHext = Hex(Sum_byte(j))
                    If Len(ByteToHext) < 2 Then
                        ByteToHext = "0" + ByteToHext
                    End If

                    i1 = ByteToHext + i1

                Next

                i1 = "&h" + i1

            Catch ex As Exception

                ' On failure, such as UBound on a null array, the error is shown and Finally still
                ' returns the current Sum.
                MsgBox("VerificationCode" & vbCrLf & "Error: " & Err.Number & vbCrLf & Err.Description)
            Finally
                ' Assigning to the function name in Finally makes this the return value on both
                ' the normal path and the error path.
                ConstructVerificationCode = CUInt(Sum)
            End Try
        End Function

        ''' <summary>
        ''' 将一个十进制数转化为几个字节存放在整形数组中
        ''' </summary>
        ''' <param name="TextBoxNo">输入的十进制数</param>
        ''' <param name="ByteArray">存放几个字节的整形数组</param>
        ''' <remarks></remarks>
        Public Sub No2Byte(ByVal TextBoxNo As String, ByVal ByteArray() As Byte)
            ' Splits the numeric value of TextBoxNo into as many bytes as ByteArray holds, least
            ' significant first. Because arrays are reference types, the writes reach the caller.
            ' Higher bytes beyond the array length are dropped, and a non-numeric string gives all
            ' zeros through Val.
            Dim NoStrBackup As Double
            Dim Byte_Array_Lenth As Integer
            Dim ByteArrayTemp As Double
            Dim temp() As Object
            NoStrBackup = Val(TextBoxNo)
            For Byte_Array_Lenth = 0 To UBound(ByteArray)
                ' Byte k becomes floor(n/256^k) mod 256, so 258 yields 2 and then 1.
                ByteArrayTemp = Int(NoStrBackup / 256)
                ByteArray(Byte_Array_Lenth) = CByte(NoStrBackup - ByteArrayTemp * &H100)
                NoStrBackup = ByteArrayTemp
            Next

            ' Only two-byte and four-byte arrays are reversed into most-significant-first order.
            ' Other lengths, including the 16-byte buffer above, stay least-significant first.
            Select Case UBound(ByteArray)

                Case 1
                    ' Copying through temp keeps the swap from reading a byte that has already
                    ' been overwritten.
                    ReDim temp(1)
                    temp(0) = ByteArray(1)
                    temp(1) = ByteArray(0)
                    ByteArray(1) = CByte(temp(1))
                    ByteArray(0) = CByte(temp(0))

                Case 3
                    ReDim temp(3)
                    temp(0) = ByteArray(3)
                    temp(1) = ByteArray(2)
                    temp(2) = ByteArray(1)
                    temp(3) = ByteArray(0)
                    ByteArray(3) = CByte(temp(3))
                    ByteArray(2) = CByte(temp(2))
                    ByteArray(1) = CByte(temp(1))
                    ByteArray(0) = CByte(temp(0))

            End Select

        End Sub
    End Class
End Namespace
