' Checks Thai citizen and company tax IDs, email addresses and Thai mobile numbers. The three
' 13-digit checks share one mod-11 checksum: the first twelve digits are weighted 13 down to 2,
' and the last digit must equal a value derived from the sum. They differ in how they clean input
' and which leading digit they accept. The email and mobile checks are each a single regex match.
Imports System.Text.RegularExpressions
Namespace POS
Module Validate

    Public Function CheckCitizenID(ByVal ID As String) As Boolean
        Dim TotalCHK As Integer, CurID As Integer

        'ตรวจความยาว
        ID = Trim(ID)
        ' Strings longer than 13 characters pass this check. The weights apply to the first 12
        ' characters, and the comparison uses the last character.
        If ID = "" Or Len(ID) < 13 Then
            Return False
        End If

        'ตรวจ Validate
        TotalCHK = 0
        For CurID = 1 To 12
            ' Val turns a non-digit character into 0.
            TotalCHK = TotalCHK + Val(Mid(ID, CurID, 1)) * (14 - CurID)
        Next
        ' Mod binds tighter than minus, giving a value from 1 to 11, and Right keeps its last
        ' digit. For "1000000000009", the sum is 13, 13 Mod 11 is 2, and 11 minus 2 is 9, which
        ' matches.
        If Right(ID, 1) <> Right(Str(11 - TotalCHK Mod 11), 1) Then
            Return False
        End If

        Return True
    End Function

    Public Function IsValidCitizenIDTH(ByVal citizenid As String)

        ' trim ช่องว่าง
        citizenid = Text.RegularExpressions.Regex.Replace(citizenid, "\D", "")

        ' check จำนวนหลัก
        If citizenid.Length <> 13 Then
            Return False
        End If

        ' check ค่าแรก
        If citizenid.Chars(0) < "1" OrElse citizenid.Chars(0) > "9" Then
            Return False
        End If

        ' check checksum
        Dim summary As Integer = 0
        Dim index As Integer = 0

        While index <= 11
            summary += Integer.Parse(citizenid.Chars(index)) * (13 - index)
            index += 1
        End While

        ' The outer Mod 10 maps 10 to 0 and 11 to 1, which matches the last-digit rule in
        ' CheckCitizenID.
        Dim checksum As Integer = (11 - (summary Mod 11)) Mod 10
        If citizenid.Chars(12) <> checksum.ToString() Then
            Return False
        End If

        Return True
    End Function

    Public Function IsValidCompanyTaxIDTH(ByVal taxID As String) As Boolean

        ' trim ช่องว่าง
        taxID = Text.RegularExpressions.Regex.Replace(taxID, "\D", "")

        ' check จำนวนหลัก
        If taxID.Length <> 13 Then
            Return False
        End If

        ' check ค่าแรก
        If taxID.Chars(0) < "0" OrElse taxID.Chars(0) > "4" Then
            Return False
        End If

        ' check checksum
        Dim summary As Integer = 0
        Dim index As Integer = 0

        While index <= 11
            summary += Integer.Parse(taxID.Chars(index)) * (13 - index)
            index += 1
        End While

        Dim checksum As Integer = (11 - (summary Mod 11)) Mod 10
        If taxID.Chars(12) <> checksum.ToString() Then
            Return False
        End If

        Return True
    End Function

    Public Function IsValidEmail(email As String) As Boolean
        Dim regex As Regex = New Regex("^[\w-]+(\.[\w-]+)*@([\w-]+\.)+[a-zA-Z]{2,7}$")
        Dim match As Match = regex.Match(email)
        Return match.Success
    End Function

    Public Function IsValidMobileTH(mobile As String) As Boolean
        ' Accepts 0 or +66 followed by 6, 8 or 9 and eight more digits, so "0812345678" and
        ' "+66812345678" pass. Spaces and dashes fail the match.
        Dim regex As Regex = New Regex("^(0|\+66)(6|8|9)\d{8}$")
        Dim match As Match = regex.Match(mobile)
        Return match.Success
    End Function
End Module
End Namespace
