Option Compare Text

Partial Module Units_Mod

   '************************************************
   '*** ENUMs for Unit Type
   '*** This is used as indecies into the UnitFamily(), not lookup number
   '************************************************
   Friend Enum unitcommonlevelEnum
      unitcommonlevelComplete = 0
      unitcommonlevelCommon = 1
   End Enum
   Friend Enum unitindustryEnum
      unitindustryPetroleum = 0
      unitindustryCivil = 1
      unitindustryPipeline = 2
      unitindustryDucting = 3
      unitindustrySlurry = 4
      unitindustryCompressedAir = 5

      unitindustryLast = unitindustryCompressedAir ' update as necessary
   End Enum
   Friend Enum unitsourceEnum
      unitsourceApplication = 0
      unitsourceUser = 1
       ' Names the code uses for which no stored value is known: numbered after the last
       ' member, so they match no value stored or compared elsewhere.
       UnitSourceUSCustomary = 2
   End Enum
   Friend Enum unitstatusEnum
      unitstatusUnavailable = 0
      unitstatusActive = 1
      unitstatusInactive = 2
       ' Names the code uses for which no stored value is known: numbered after the last
       ' member, so they match no value stored or compared elsewhere.
       unitstatusVisible = 3
   End Enum
   Friend Enum unitsystemEnum
      unitsystemBoth = 0
      unitsystemEnglish = 1
      unitsystemSI = 2
       ' Names the code uses for which no stored value is known: numbered after the last
       ' member, so they match no value stored or compared elsewhere.
       unitsystemEng = 3
   End Enum
   

#Region "CustomUnit"
   Friend Sub ReadCustomUnitCSV(ByVal filePath As String)
      Dim stream As System.IO.FileStream
      Dim reader As System.IO.StreamReader
      Dim textline As String
      Dim fileLines As New List(Of String)
      ' FileShare.ReadWrite lets the file be read while another process still has it open for
      ' writing.
      stream = New System.IO.FileStream(filePath, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite)
      reader = New System.IO.StreamReader(stream, System.Text.Encoding.UTF8)

      ' read and dump header line
      reader.ReadLine()

      ' read each line of the file and add to list (if not blank)
      Do While reader.EndOfStream = False
         textline = reader.ReadLine()
         ' Only fully empty lines are dropped, and a whitespace-only line still goes through the
         ' parsing below.
         If (Not String.IsNullOrEmpty(textline)) Then fileLines.Add(textline)
      Loop

      For Each line As String In fileLines
         ' each line contains : Unit Family, Measure Type, UnitAbbreviation, LookupCode
         ' Example:   ENERGY,Volume,KWH,1000
         ' there are already standard units defined; just need to point the lookupcode to existing unit
         Dim splitString As New List(Of String)
         ' Fields are not trimmed or unquoted, so spaces around commas stay part of the names.
         splitString.AddRange(line.Split(","c))
         ' Rows with fewer than three fields are skipped, and any fields past the third, such as
         ' the lookup code, are ignored.
         If splitString.Count < 3 Then Continue For   ' something wrong, should have at least three col entries

         Dim family As Integer = GetUnitFamilyIndexFromName(splitString(0))
         If family = -1 Then Continue For
         Dim index As Integer = UnitFamily(family).GetCustomIndex(splitString(1))
         ' GetCustomIndex returns 0 for an unknown type, so slot 0 is never treated as a real unit
         ' type here.
         If index = 0 Then Continue For  ' unit type not found
         Dim unit As String = splitString(2)
         If unit = "" Then   ' not predefined, make custom unit
            UnitFamily(family).UnitType(index).AlternateUnit = UnitFamily(family).UnitType(index).Name  ' set to primary
         Else
            UnitFamily(family).UnitType(index).AlternateUnit = unit
         End If
      Next

      ' Closing the reader also closes the underlying FileStream.
      reader.Close()

   End Sub

#End Region


End Module

Module UnitTest
   Friend UnitTester As New CodeUnitTest
End Module
