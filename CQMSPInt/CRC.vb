''' <summary>
''' Table-driven CRC-32.
''' </summary>
Module CRC
  Private Crc32Table(255) As Integer     ' Table for Crc calc
  Private Crc32TableInitialized As Boolean
  Private Crc32Precondition As Integer

  Public Function InitCrc32(Optional ByVal Seed As Integer = &HEDB88320, _
      Optional ByVal Precondition As Integer = &HFFFFFFFF) As Integer
    On Error Resume Next

    Dim i As Integer, j As Integer, Value As Integer, Temp As Integer
    For Value = 0 To 255 ' Loop through each of the possible chars
      Temp = Value
      For i = 0 To 7 ' Now for each char do 8 iteration...
        j = Temp
        ' This is a logical right shift by one bit. Clearing bit 0, dividing by 2 and masking bit
        ' 31 avoids sign extension, so &HFFFFFFFE becomes &H7FFFFFFF.
        j = j And &HFFFFFFFE
        j = j \ 2 ' To avoid sign extension
        j = j And &H7FFFFFFF
        If Temp And 1 Then
          Temp = j Xor Seed
        Else
          Temp = j
        End If
      Next
      Crc32Table(Value) = Temp  ' Store result in Crc32Table.
    Next
    Return Precondition
  End Function

  Public Function AddCrc32(ByVal Item As String, ByVal Crc32 As Integer) As Integer
    On Error Resume Next

    Dim ThisByte As Byte, TableIndex As Integer
    Dim Temp As Integer, CrcTemp As Integer

    For TableIndex = 1 To Len(Item)
      ThisByte = Asc(Mid$(Item, TableIndex, 1))
      ' Same idea, shifting right by 8 bits. The low byte XOR the character selects the table
      ' entry.
      Temp = Crc32 And &HFFFFFF00
      Temp = Temp \ &H100 ' Avoid sign extension
      Temp = Temp And &HFFFFFF
      CrcTemp = Crc32 And &HFF
      CrcTemp = CrcTemp Xor ThisByte ' XOR these
      Crc32 = Temp Xor Crc32Table(CrcTemp) ' XOR result w/Crc
    Next
    Return Crc32
  End Function

  Public Function GetCrc32(ByVal Crc32 As Integer) As Integer
    On Error Resume Next
    Return Crc32 Xor &HFFFFFFFF
  End Function

  ''' <summary>
  ''' InitCrc32 fills the table and returns the starting value. Empty data gives -1 Xor -1 = 0.
  ''' </summary>
  Public Function GenCrc32(ByVal data As String) As Integer
    If Crc32TableInitialized = False Then
      Crc32Precondition = InitCrc32()
    End If
    On Error Resume Next

    Dim Crc As Integer = Crc32Precondition

    Crc = AddCrc32(data, Crc) 'Add Crc32
    Return GetCrc32(Crc)
  End Function

End Module
