''' <summary>
''' Computes a table-driven CRC checksum over a byte range of a stream, over a byte array, or over a
''' string encoded to bytes. The string overloads encode their text and pass the bytes to the array
''' overload. The whole-stream overload passes the range 0 to Length to the ranged overload. Both
''' loops start the register with all bits set, fold in one byte per step through crcLookup, and
''' return the bitwise complement. The instance holds no mutable state, so one object can be reused
''' for any number of calls.
''' </summary>
Public Class CRC32

    ''' <summary>
    ''' Code page 1252 (Windows Latin-1) is used when a string is hashed without an explicit
    ''' encoding, so the same text always yields the same bytes whatever the machine's default code
    ''' page is.
    ''' </summary>
    Dim DefaultEncoding As System.Text.Encoding = System.Text.Encoding.GetEncoding(1252)
    ''' <summary>
    ''' Indexed by a value from 0 to 255, built from the register's low byte and the input byte; the
    ''' loops only read it.
    ''' </summary>
    Dim crcLookup() As Integer = New Integer() {&H0, &H77073096, &HEE0E612C, &H990951BA, &H76DC419, _
    &H706AF48F, &HE963A535, &H9E6495A3, &HEDB8832, &H79DCB8A4, &HE0D5E91E, &H97D2D988, _
    &H9B64C2B, &H7EB17CBD, &HE7B82D07, &H90BF1D91, &H1DB71064, &H6AB020F2, &HF3B97148, _
    &H84BE41DE, &H1ADAD47D, &H6DDDE4EB, &HF4D4B551, &H83D385C7, &H136C9856, &H646BA8C0, _
    &HFD62F97A, &H8A65C9EC, &H14015C4F, &H63066CD9, &HFA0F3D63, &H8D080DF5, &H3B6E20C8, _
    &H4C69105E, &HD56041E4, &HA2677172, &H3C03E4D1, &H4B04D447, &HD20D85FD, &HA50AB56B, _
    &H35B5A8FA, &H42B2986C, &HDBBBC9D6, &HACBCF940, &H32D86CE3, &H45DF5C75, &HDCD60DCF, _
    &HABD13D59, &H26D930AC, &H51DE003A, &HC8D75180, &HBFD06116, &H21B4F4B5, &H56B3C423, _
    &HCFBA9599, &HB8BDA50F, &H2802B89E, &H5F058808, &HC60CD9B2, &HB10BE924, &H2F6F7C87, _
    &H58684C11, &HC1611DAB, &HB6662D3D, &H76DC4190, &H1DB7106, &H98D220BC, &HEFD5102A, _
    &H71B18589, &H6B6B51F, &H9FBFE4A5, &HE8B8D433, &H7807C9A2, &HF00F934, &H9609A88E, _
    &HE10E9818, &H7F6A0DBB, &H86D3D2D, &H91646C97, &HE6635C01, &H6B6B51F4, &H1C6C6162, _
    &H856530D8, &HF262004E, &H6C0695ED, &H1B01A57B, &H8208F4C1, &HF50FC457, &H65B0D9C6, _
    &H12B7E950, &H8BBEB8EA, &HFCB9887C, &H62DD1DDF, &H15DA2D49, &H8CD37CF3, &HFBD44C65, _
    &H4DB26158, &H3AB551CE, &HA3BC0074, &HD4BB30E2, &H4ADFA541, &H3DD895D7, &HA4D1C46D, _
    &HD3D6F4FB, &H4369E96A, &H346ED9FC, &HAD678846, &HDA60B8D0, &H44042D73, &H33031DE5, _
    &HAA0A4C5F, &HDD0D7CC9, &H5005713C, &H270241AA, &HBE0B1010, &HC90C2086, &H5768B525, _
    &H206F85B3, &HB966D409, &HCE61E49F, &H5EDEF90E, &H29D9C998, &HB0D09822, &HC7D7A8B4, _
    &H59B33D17, &H2EB40D81, &HB7BD5C3B, &HC0BA6CAD, &HEDB88320, &H9ABFB3B6, &H3B6E20C, _
    &H74B1D29A, &HEAD54739, &H9DD277AF, &H4DB2615, &H73DC1683, &HE3630B12, &H94643B84, _
    &HD6D6A3E, &H7A6A5AA8, &HE40ECF0B, &H9309FF9D, &HA00AE27, &H7D079EB1, &HF00F9344, _
    &H8708A3D2, &H1E01F268, &H6906C2FE, &HF762575D, &H806567CB, &H196C3671, &H6E6B06E7, _
    &HFED41B76, &H89D32BE0, &H10DA7A5A, &H67DD4ACC, &HF9B9DF6F, &H8EBEEFF9, &H17B7BE43, _
    &H60B08ED5, &HD6D6A3E8, &HA1D1937E, &H38D8C2C4, &H4FDFF252, &HD1BB67F1, &HA6BC5767, _
    &H3FB506DD, &H48B2364B, &HD80D2BDA, &HAF0A1B4C, &H36034AF6, &H41047A60, &HDF60EFC3, _
    &HA867DF55, &H316E8EEF, &H4669BE79, &HCB61B38C, &HBC66831A, &H256FD2A0, &H5268E236, _
    &HCC0C7795, &HBB0B4703, &H220216B9, &H5505262F, &HC5BA3BBE, &HB2BD0B28, &H2BB45A92, _
    &H5CB36A04, &HC2D7FFA7, &HB5D0CF31, &H2CD99E8B, &H5BDEAE1D, &H9B64C2B0, &HEC63F226, _
    &H756AA39C, &H26D930A, &H9C0906A9, &HEB0E363F, &H72076785, &H5005713, &H95BF4A82, _
    &HE2B87A14, &H7BB12BAE, &HCB61B38, &H92D28E9B, &HE5D5BE0D, &H7CDCEFB7, &HBDBDF21, _
    &H86D3D2D4, &HF1D4E242, &H68DDB3F8, &H1FDA836E, &H81BE16CD, &HF6B9265B, &H6FB077E1, _
    &H18B74777, &H88085AE6, &HFF0F6A70, &H66063BCA, &H11010B5C, &H8F659EFF, &HF862AE69, _
    &H616BFFD3, &H166CCF45, &HA00AE278, &HD70DD2EE, &H4E048354, &H3903B3C2, &HA7672661, _
    &HD06016F7, &H4969474D, &H3E6E77DB, &HAED16A4A, &HD9D65ADC, &H40DF0B66, &H37D83BF0, _
    &HA9BCAE53, &HDEBB9EC5, &H47B2CF7F, &H30B5FFE9, &HBDBDF21C, &HCABAC28A, &H53B39330, _
    &H24B4A3A6, &HBAD03605, &HCDD70693, &H54DE5729, &H23D967BF, &HB3667A2E, &HC4614AB8, _
    &H5D681B02, &H2A6F2B94, &HB40BBE37, &HC30C8EA1, &H5A05DF1B, &H2D02EF8D}
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Reads length bytes starting at offset begin and then restores the stream's position, so
    ''' callers can hash a region without losing their place. The range must lie inside the stream:
    ''' past the end, ReadByte returns -1 and Convert.ToByte throws before the position is restored.
    ''' </summary>
    Public Overloads Function Calculate(ByRef s As System.IO.Stream, ByVal begin As Long, ByVal length As Long) As Integer
        Dim currentPosition As Long = s.Position
        Dim endPosition As Long = begin + length

        ' &HFFFFFFFF is -1 as an Integer, so the register starts with all 32 bits set.
        Dim crcValue As Integer = &HFFFFFFFF
        Dim nextByte As Byte
        Dim bufLookup As Integer

        s.Position = begin
        ' Reads go through a buffer rather than one call per byte on s; the position reset below
        ' undoes any read-ahead.
        Dim sb As New System.IO.BufferedStream(s)
        For i As Long = begin To endPosition - 1

            nextByte = Convert.ToByte(sb.ReadByte)
            ' And binds tighter than Xor, so this is (low byte of register) Xor input byte, always
            ' in 0 to 255.
            bufLookup = crcValue And &HFF Xor nextByte
            ' This is a logical shift right by 8. Clearing the low byte makes the division exact,
            ' and masking with &HFFFFFF removes the sign bits a negative register carries. For -1:
            ' And gives -256, \ &H100 gives -1, and the mask gives &H00FFFFFF.
            crcValue = (crcValue And &HFFFFFF00) \ &H100 And &HFFFFFF
            crcValue = crcValue Xor crcLookup(bufLookup)

        Next i
        s.Position = currentPosition
        ' The result is the complement of the register; for a zero-length range the loop never
        ' runs and Not -1 returns 0.
        Return Not crcValue

    End Function

    Public Overloads Function Calculate(ByRef s As System.IO.Stream) As Integer
        Return Calculate(s, 0, s.Length)
    End Function
    Public Overloads Function Calculate(ByVal s As String) As Integer
        ' The default overload hashes the code page 1252 bytes of s.
        Return Calculate(s, DefaultEncoding)
    End Function
    Public Overloads Function Calculate(ByVal s As String, ByVal e As System.Text.Encoding) As Integer
        Dim b() As Byte
        b = e.GetBytes(s)
        Return Calculate(b)
    End Function
    Public Overloads Function Calculate(ByVal b() As Byte) As Integer
        ' Uses the same register steps as the stream overload, applied to every element of b, so
        ' equal bytes give equal results from either path.
        Dim crcValue As Integer = &HFFFFFFFF
        Dim length As Integer = b.Length
        Dim tLookup As Integer
        For i As Integer = 0 To length - 1
            tLookup = crcValue And &HFF Xor b(i)
            crcValue = (crcValue And &HFFFFFF00) \ &H100 And &HFFFFFF
            crcValue = crcValue Xor crcLookup(tLookup)
        Next
        Return Not crcValue
    End Function

End Class
