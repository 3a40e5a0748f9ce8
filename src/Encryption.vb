' Scrambles text into a keyed hex string and back, checks a numeric checksum trailer on such
' strings, and reads user or license details from a license file. GetUserInfoFromLicense reads one
' line from the first license file it can open and passes it to CheckString. When the trailer
' matches, it decrypts the line with Crypt and the key from GetKey(2), then splits the line on
' "|".
Imports System.Convert

Module Encryption
    'Checks Strings Created by Crypt Function for Integrity
    Function CheckString(ByVal ReadString As String) As Integer

        Dim I As Integer
        Dim Tot As Integer
        Dim TotDat As Integer

        If ReadString.Length > 6 Then
            Tot = Val(ReadString.Substring(ReadString.Length - 6))
            For I = 0 To ReadString.Length - 11
                TotDat += AFTtoAsc(ReadString.Substring(I, 1))
            Next
            If Tot = TotDat Then
                Return -1
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function

    Function Crypt(ByRef Action As String, ByRef Key As String, ByRef Src As String) As String
        'Action = "E" to Scramble Text, "D" to Unscramble Text
        Dim A As Integer
        Dim NewKey As Integer = 0
        Dim KeyLen As Integer = Key.Length
        Dim HexVal As Integer
        Dim Dest As String
        Dim CString As Integer

        ' Any Action other than "E" or "D" skips both branches and returns Nothing.
        If Action = "E" Then
            ' The random seed makes each encryption of the same text differ. It is written first
            ' as two hex digits, which decryption reads back as its starting offset.
            Randomize()
            HexVal = Rnd() * 10000 Mod 255 + 1
            Dest = Convert.ToString(HexVal, 16).ToUpper
            If Dest.Length = 1 Then
                Dest = "0" & Dest
            End If
            ' Each code plus the running offset is taken Mod 255, XORed with the next key
            ' character and appended as two hex digits, and that output becomes the next offset.
            ' NewKey cycles 1 to KeyLen, so a three-character key is applied 1, 2, 3, 1, 2 and so
            ' on.
            For A = 0 To Src.Length - 1
                CString = AFTtoAsc(Src.Substring(A, 1)) + HexVal
                CString = (CString Mod 255)
                If NewKey < KeyLen Then
                    NewKey += 1
                Else
                    NewKey = 1
                End If
                CString = CString Xor AFTtoAsc(Key.Substring(NewKey - 1, 1))
                ' PadLeft pads with a space, not "0", which is why decryption trims each pair.
                Dest &= Convert.ToString(CString, 16).ToUpper.PadLeft(2)
                HexVal = CString
            Next A
        ElseIf Action = "D" Then
            HexVal = Val("&H" & Src.Substring(0, 2))
            For A = 2 To (Src.Length - 1) Step 2
                CString = Val("&H" & Src.Substring(A, 2).Trim)
                If NewKey < KeyLen Then
                    NewKey += 1
                Else
                    NewKey = 1
                End If
                Dim itmp1 As Integer
                itmp1 = CString Xor AFTtoAsc(Key.Substring(NewKey - 1, 1))
                ' Reverses the Mod 255 addition. Code 250 with offset 20 is stored as 15, and
                ' since 15 <= 20 this gives 255 + 15 - 20 = 250. Code 65 with offset 16 is stored
                ' as 81, giving 81 - 16 = 65.
                If itmp1 <= HexVal Then
                    itmp1 = 255 + itmp1 - HexVal
                Else
                    itmp1 = itmp1 - HexVal
                End If
                Dest &= ToChar(itmp1)
                HexVal = CString
            Next A
        End If

        Return Dest
    End Function
    Function GetKey(ByRef KeyCode As Integer) As String
        Dim TempS As String
        ' Only KeyCode 1 and 2 assign a key.
        Select Case KeyCode
            Case 1
                TempS = ToChar(78) & ToChar(69) & ToChar(87) & ToChar(71) & ToChar(85) & ToChar(89)
            Case 2
                TempS = ToChar(75) & ToChar(105) & ToChar(110) & ToChar(103) & ToChar(100) & ToChar(111) & ToChar(109)
        End Select
        Return TempS.Trim

    End Function
    Function GetBypassInfo_DEAD(ByRef LicenseName As String, ByRef LType As Integer) As String

    End Function

    Function GetUserInfoFromLicense(ByRef LType As Integer) As String
        Dim TypeName As String
        Dim Filename As String
        Dim Fpos As Integer
        Dim LicString As String

        ' With a positive DemoType no file is read: LType 2 gives the application name plus "
        ' User", and any other LType gives "".
        If DemoType > 0 Then
            Select Case LType
                Case 2
                    TypeName = AFTAppName & " User"
                Case Else
                    TypeName = ""
            End Select
        Else
            Dim File_Num As Integer
            Dim Err As Boolean = False
            File_Num = FreeFile()
            ' Tries a versioned .lic file under the common application data folder first, then a
            ' version-named .LIC file under SitePath_MS, then the same name under LicensePath.
            ' Only the last open is guarded, and its failure substitutes a placeholder line.
            Filename = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\" & "Mimerix\" & AppName & " " & My.Application.Info.Version.Major & "\" & AppName & My.Application.Info.Version.Major & ".lic"
            If FileExists(Filename) Then
                FileOpen(File_Num, Filename, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
            Else
                FileClose(File_Num)
                Filename = BuildFilePath("ARROW" + Application.ProductVersion & ".LIC", EAppCompon.SitePath_MS)
                If FileExists(Filename) Then
                    FileOpen(File_Num, Filename, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
                Else
                    FileClose(File_Num)
                    Filename = BuildFilePath("ARROW" + Application.ProductVersion & ".LIC", EAppCompon.LicensePath)
                    Try
                        FileOpen(File_Num, Filename, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
                    Catch ex As Exception
                        Err = True
                    End Try

                End If
            End If
            If Err Then
                LicString = "License Number|Not Found|00000-00000"
            Else
                LicString = LineInput(File_Num)
                FileClose(File_Num)
            End If
            If CheckString(LicString) = -1 Then
                LicString = Crypt("D", GetKey(2), LicString)
            End If

            ' LType 1 returns the text before the first "|" and 2 the text between the first two.
            ' LType 3 returns the rest prefixed with "License Number: ", and 4 the rest alone.
            ' With the placeholder line, LType 2 gives "Not Found" and 4 gives "00000-00000". A
            ' missing "|" exits with Nothing, as does any LType outside 1 to 4.
            Fpos = 0
            While LicString.Substring(Fpos, 1) <> "|"
                Fpos += 1
                If Fpos >= LicString.Length Then Exit Function
            End While
            If LType = 1 Then
                TypeName = LicString.Substring(0, Fpos)
            Else
                LicString = LicString.Substring(Fpos + 1)
                Fpos = 0
                While LicString.Substring(Fpos, 1) <> "|"
                    Fpos += 1
                    If Fpos >= LicString.Length Then Exit Function
                End While
                If LType = 2 Then
                    TypeName = LicString.Substring(0, Fpos)
                Else
                    If LType = 3 Then
                        TypeName = "License Number: " & LicString.Substring(Fpos + 1).Trim
                    Else
                        If LType = 4 Then
                            TypeName = LicString.Substring(Fpos + 1).Trim
                        End If
                    End If
                End If
            End If
        End If

        Return TypeName

    End Function

End Module
