Imports System.Drawing

Module M_Declarations

    ''' <summary>
    ''' The explicit numbers matter wherever a NodeType is stored or compared as an integer.
    ''' </summary>
    Public Enum NodeType
        ELDATIAImport = 0
        XMLFileStructure = 1
    End Enum

    'Belegung Infos Dirkeys:
    '1 = Type (0 = PEK, 1 = None_ELDATIA), 2 = GUID Text, 3 = Info
    Public Const CKP = "KEY_"


#Region "CommandLine Profile"

    Friend Const CmdLineProfile As String = "-profile"
    Friend Const CmdLineProject As String = "-project"
    Friend Const CmdShowProjetStartupSelector As String = "-showprojects"


    Friend Const CmdLineConfig As String = "-config"
    Friend Const CmdLineShowToolbars As String = "-showToolbars"

#End Region

    ''' <summary>
    ''' This only shows the message. The rule in the text is: only a-z, A-Z, 0-9 and "_", with no
    ''' leading digit.
    ''' </summary>
    Public Sub NameErrorMsgBox()
        MsgBox("Der angegebene Name ist ungültig, bitte verwenden sie nur diese Zeichen: ""a-z"",""A-Z"",""0-9"" und ""_"" und beachten Sie das der Name nicht mit einer Ziffer beginnen darf!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Namensprüfung...")
    End Sub

    ''' <summary>
    ''' Returns the value of the number that starts at the first digit found in the string.
    ''' </summary>
    ''' <param Name="Pos">If searching for the first occurrence it defaults to 0 (the first one).  Later occurreces are 1...n.</param>
    Public Function MyVal(ByVal ValStr As String, Optional ByVal Pos As Integer = 0) As Double

        Dim Start As Long = 0
        ' Sentinel larger than any expected position. It stays unchanged when no digit occurs, and
        ' the check below uses that.
        Dim EarliestPos As Long = &H98967F
        Dim Y As Integer = 0
        Dim Z As Integer = 1
        Dim Found As Boolean

        ' Empty or Nothing input finds no digit, so the result stays 0.
        MyVal = 0.0

        For X As Integer = 0 To Pos

            EarliestPos = &H98967F
            'Find the first occurrence of a digit in the KeyString
            For i As Long = 0 To 9
                ' InStr is 1-based and returns 0 when nothing is found. Str adds a leading sign
                ' space to the digit, so it is trimmed.
                Start = InStr(Z, ValStr, Str(i).Trim)
                If Start <> 0 AndAlso Start < EarliestPos Then
                    EarliestPos = Start
                End If
            Next

            'Check if a digit was found
            If EarliestPos <> &H98967F Then
                ' Convert to the 0-based index that Substring needs.
                EarliestPos -= 1

                If EarliestPos <> -1 Then

                    'Get Double
                    Y = 0
                    Found = True
                    ' Y also counts the first character that ends the number. Val stops reading
                    ' there anyway. Example: "L12.5m" gives the substring "12.5m", and Val returns
                    ' 12.5.
                    While Found And (EarliestPos + Y) < ValStr.Length
                        If Not "0123456789.,".Contains(ValStr.Substring(EarliestPos + Y, 1)) Then
                            Found = False
                        End If
                        Y += 1
                    End While
                    If X = Pos Then
                        ' Val accepts only "." as a decimal point, so "12,5" yields 12.
                        MyVal = Val(ValStr.Substring(EarliestPos, Y))
                        Exit For
                    End If
                    Z = CInt(EarliestPos + Y) + 1
                End If

                'No digit found
            Else
                MyVal = 0.0
                Exit For
            End If
        Next

    End Function

End Module
