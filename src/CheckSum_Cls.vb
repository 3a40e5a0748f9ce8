Friend Class Checksum_Cls
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
  Private crcTable(255) As Integer  ' The CRC's are stored as integers
  Private mvarStoredVal As Integer
  Private mvarStoredString As String

  Friend Function Access(Optional ByRef FirstDig As Integer = 0, Optional ByRef LastDig As Integer = -1) As Integer
    ' Returns the selected digits of the value as an integer
    Dim Low, High, StringLen As Integer

    '* Check if empty string
    StringLen = If(String.IsNullOrEmpty(mvarStoredString), 0, mvarStoredString.Length)

    If StringLen = 0 Then
      Access = 0
      Exit Function
    End If

    ' A negative last position, the default -1, means through the end of the text.
    If LastDig >= 0 Then
      High = LastDig
    Else
      High = StringLen - 1
    End If

    If FirstDig < StringLen Then
      Low = FirstDig
    Else
      Low = High
    End If

    ' Positions are zero-based and inclusive, so Low 1 and High 3 take three characters.
    Access = CInt(mvarStoredString.Substring(Low, High - Low + 1))

  End Function

  Friend Function CRC32(ByRef bArrayIn() As Byte, ByVal lLen As Integer, Optional ByVal lcrc As Integer = 0) As Integer

    ' NOTE:  Supports array lengths up to 2^31 - 1 bytes

    ' buffer: The bytes to be checksummed
    ' bufLen: Length in bytes of the buffer
    '   crc: Starting value for the crc.  Initialize to 0 for a new calculation.
    '        Use the previous return value to generate a cumulative crc
    '        value for discontiguous buffers

    '-----------------------------------------------------------------------

    Dim byteIndex As Integer
    Dim crc As Integer

    ' Zero length returns 0 and keeps the value stored by the previous call.
    If lLen = 0 Then
      Exit Function
    End If
    crc = lcrc Xor -1  'Conversion of C "lcrc ^ 0xFFFFFFFF"

    For byteIndex = 0 To lLen
      crc = ((crc And &HFFFFFF00) \ &H100 And &HFFFFFF) Xor crcTable((crc And &HFF) Xor bArrayIn(byteIndex))
      '(crc >> 8) is equivalent to (crc \ &H100).  The AND &H--FFFFFF
      'is to clear out the sign bits that get stretched a digit every time
      'the above formula is applied to negative values.
    Next

    CRC32 = crc Xor -1 'Conversion of C "return crc ^ 0xFFFFFFFF"

    mvarStoredVal = crc Xor -1
    mvarStoredString = Str(mvarStoredVal)

  End Function

  Private Function BuildTable() As Boolean
    ' Any quasi-random number could be used here, if it needs to be different
    ' between applications

    Dim i As Integer
    Dim j As Integer

    For i = 0 To 255
      Dim r As Integer
        r = i
        For j = 0 To 7
            If (r And 1) <> 0 Then
                ' Clearing bit 0 first and the sign bit after makes the signed divide by two act
                ' as an unsigned shift right by one.
                r = ((r And &HFFFFFFFE) \ &H2 And &H7FFFFFFF) Xor &HEDB88320
            Else
                r = (r And &HFFFFFFFE) \ &H2 And &H7FFFFFFF
            End If
        Next
        ' &HEDB88320 is the bit-reversed CRC-32 polynomial; entry i is byte i after eight
        ' shift-and-reduce steps.
        crcTable(i) = r
    Next
    Return Nothing
  End Function

  Private Sub Class_Initialize_Renamed()

    ' The table must be filled before any CRC32 call.
    BuildTable()

  End Sub

  Friend Sub New()
    MyBase.New()

    Class_Initialize_Renamed()

  End Sub

#Enable Warning BC42105 ' Function doesn't return a value on all code paths
End Class
